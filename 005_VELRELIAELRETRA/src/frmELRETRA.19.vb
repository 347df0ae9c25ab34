' Builds the datasets behind two groups of reports: invoices, and the bursary, subsidy and
' reminder reports. Edition_Facture runs one SQL query for the receivables of the chosen period,
' then fills the empty amount columns row by row from a CreanceHisto for each host. While it does
' so it moves the main progress bar and stops if processing is cancelled.
' ChargeTabPageEditionBourSubvRap prepares the tab: it binds the filters, attaches one shared sort
' list to five combos and restores saved selections from an XML file. EditionBourSubvRap saves
' those selections back to the same file and runs the builder for the chosen option. It hands the
' edition number, establishment, filter, sort control and title back through ByRef parameters.
Imports VELRELIA.Global
Imports VELRELIA.Web
Imports VELRELIA.Message
Imports VELRELIA.Forms
Imports VELRELIA.Config
Imports VELRELIA.Conversion
Imports VELRELIA.Graphisme
Imports VELRELIA.Validation
Imports VELRELIA.Affichage
Imports VELRELIA.DateTime
Imports VELRELIA.IO
Imports VELRELIA.Ressources
Imports VELRELIA.ControlsLook
Imports VELRELIA.ControlsActif
Imports VELRELIA.Database
Imports VELRELIA.Environnement
Imports VELRELIA.Edition
Imports VELRELIA.LecteurCheque
Imports EditionELRETRA = VELRELIA.Edition.ELRETRA
Partial Public Class frmELRETRA
    Inherits VELRELIA.Forms.FormTS

#Region " Code généré par le Concepteur Windows Form "

#End Region

#Region " Edition des factures "

    ''' <summary>
    ''' Returns Nothing if the query fails or processing is cancelled; in both cases sTitreEdition
    ''' is left unchanged. On success the period is appended to the title.
    ''' </summary>
    Private Function Edition_Facture(ByRef sTitreEdition As String) As DataSet

        Dim dtsHistoCrea As New DataSet
        Dim tdrow As DataRow
        Dim HistoCrea As CreanceHisto

        Dim sSQL As String
        Dim sSens As String

        ' dProgress is a class-level counter, so it must be reset here for this edition's progress
        ' to start at zero.
        dProgress = 0
        sSens = "ASC"

        sSQL = "  SELECT C.Creance_Id, C.Creance_Lib, EtabInfos_Num_Etab, TSF_Hote.Hote_Id, "
        sSQL += "   (TSF_Hote.Hote_EleNom || ' ' || TSF_Hote.Hote_ElePre) AS Hote_Eleve, R.Regime_Lib, D.Division_Divcod, TSF_Hote.Hote_Carte,"
        sSQL += "   (HI.HoteInfos_EreNom || ' ' || HI.HoteInfos_ErePre) AS Hote_Responsable, "
        sSQL += "   HI.HoteInfos_EreAdr1, HI.HoteInfos_EreAdr2, HI.HoteInfos_EreCld, HI.HoteInfos_Erelcom,"
        ' The amount columns are selected as typed nulls so the result table already contains
        ' every column the loop fills in. The ::float8 casts give them a numeric type instead of
        ' an untyped null.
        sSQL += "   Null::float8 AS Forfait,"
        sSQL += "   Null::float8 AS RO,"
        sSQL += "   Null::float8 AS Bourse,"
        sSQL += "   Null::float8 AS SubvAvRP,"
        sSQL += "   Null::float8 AS RP,"
        sSQL += "   Null::float8 AS SubvApRP,"
        sSQL += "   Null::float8 AS Rappel,"
        sSQL += "   Null::float8 AS Encaissement,"
        sSQL += "   Null::float8 AS Prelevement,"
        sSQL += "   Null::float8 AS Reaffect,"
        sSQL += "   Null::float8 AS Transfert,"
        sSQL += "   Null::float8 AS Remboursement,"
        sSQL += "   Null::float8 AS Solde_Creance"
        sSQL += " FROM ELRETRA_Creance AS C"
        sSQL += "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = C.Hote_Id"
        sSQL += "   INNER JOIN TSF_HoteInfos AS HI ON HI.HoteInfos_Id = TSF_Hote.HoteInfos_Id"
        sSQL += "   INNER JOIN TSF_Division AS D ON D.Division_Id = TSF_Hote.Division_Id"
        sSQL += "   INNER JOIN TSF_Regime AS R ON R.Regime_Id = TSF_Hote.Regime_Id"
        ' These inner joins keep only receivables with at least one journal entry. A receivable
        ' with several entries comes back once per entry until the GROUP BY below merges them.
        sSQL += "   INNER JOIN TSC_JournalCreance AS JC ON JC.Creance_Id = C.Creance_Id"
        sSQL += "   INNER JOIN TSC_Journal AS J ON J.Journal_Id = JC.Journal_Id"
        sSQL += "   INNER JOIN ELRETRA_EtabConfig AS EC ON EC.Etab_Id = C.Etab_Id"
        sSQL += "   INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = C.Etab_Id "
        sSQL += "   INNER JOIN TSF_EtabInfos AS EI ON EI.EtabInfos_Id = TSF_Etab.EtabInfos_Id "

        sSQL &= " WHERE C.Periode_Id = " & cboEditionAvisPeriode.Value
        ' Receivables flagged as in litigation are excluded from invoices.
        sSQL &= "   AND C.Creance_Contentieux = False"

        ' The filter's WhereValue is appended verbatim after the existing conditions, so it must
        ' be text that can follow them inside the WHERE clause.
        If filterFacture.Checked Then sSQL &= filterFacture.WhereValue

        ' A positive establishment id restricts the query to that establishment. Nothing, zero or
        ' a negative value falls back to the list returned by Autorisation.GetListEtab.
        If Not cboEditionAvisEtab.Value Is Nothing AndAlso cboEditionAvisEtab.Value > 0 Then
            sSQL &= " AND C.Etab_Id = " & cboEditionAvisEtab.Value
        Else
            sSQL &= " AND C.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If

        ' Grouping on every non-aggregated selected column turns the per-journal duplicates into
        ' one row per receivable.
        sSQL &= " GROUP BY C.Creance_Id, C.Creance_Lib, EtabInfos_Num_Etab, TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, R.Regime_Lib, D.Division_Divcod, TSF_Hote.Hote_Carte,"
        sSQL &= " HI.HoteInfos_EreNom, HI.HoteInfos_ErePre, HI.HoteInfos_EreAdr1, HI.HoteInfos_EreAdr2, HI.HoteInfos_EreCld, HI.HoteInfos_Erelcom"

        ' When sorting by division, the chosen direction applies only to the division code. When
        ' sorting by name, it applies to last and first names. Hote_Id is always the final
        ' ascending key, so hosts with the same name keep a stable order.
        If triEditionFacture.Ordre = OrdreTri.Decroissant Then sSens = "DESC"

        If triEditionFacture.DataValue = Tri.Division Then
            sSQL &= " ORDER BY Division_Divcod " & sSens & ", TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Hote.Hote_Id"
        Else
            sSQL &= " ORDER BY TSF_Hote.Hote_EleNom " & sSens & ", TSF_Hote.Hote_ElePre " & sSens & ", TSF_Hote.Hote_Id"
        End If

        ' On failure the database error is shown and Nothing is returned; the loop reads
        ' Tables(0), the table this call created in the new dataset.
        If Not BDD.ExecuteSelect(sSQL, "Facture", dtsHistoCrea) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        For Each tdrow In dtsHistoCrea.Tables(0).Rows

            ' Each row's amounts come from a CreanceHisto built for that host and the chosen
            ' period. Several report columns are sums of its fields: Bourse adds the before- and
            ' after-RP bursary amounts, SubvAvRP adds rates Z, A and B plus the before-RP subsidy,
            ' and SubvApRP adds rates C and D plus the after-RP subsidy.
            HistoCrea = New CreanceHisto(tdrow.Item("Hote_Id"), cboEditionAvisPeriode.Value, False)
            tdrow.Item("Forfait") = Conversion.Convert.AmountToDecimal(HistoCrea.mntForfait)
            tdrow.Item("RO") = Conversion.Convert.AmountToDecimal(HistoCrea.mntRO)
            tdrow.Item("Bourse") = Conversion.Convert.AmountToDecimal(HistoCrea.mntBourseAvRP + HistoCrea.mntBourseApRP)
            tdrow.Item("SubvAvRP") = Conversion.Convert.AmountToDecimal(HistoCrea.mntSubvTauxZ + HistoCrea.mntSubvTauxA + HistoCrea.mntSubvAvRP + HistoCrea.mntSubvTauxB)
            tdrow.Item("RP") = Conversion.Convert.AmountToDecimal(HistoCrea.mntRP)
            tdrow.Item("SubvApRP") = Conversion.Convert.AmountToDecimal(HistoCrea.mntSubvTauxC + HistoCrea.mntSubvApRP + HistoCrea.mntSubvTauxD)
            tdrow.Item("Rappel") = Conversion.Convert.AmountToDecimal(HistoCrea.mntRappelAvRP + HistoCrea.mntRappelApRP)
            tdrow.Item("Encaissement") = Conversion.Convert.AmountToDecimal(HistoCrea.mntEncaissements)
            tdrow.Item("Prelevement") = Conversion.Convert.AmountToDecimal(HistoCrea.mntPrelevements)
            tdrow.Item("Reaffect") = Conversion.Convert.AmountToDecimal(HistoCrea.mntReaffectations)
            tdrow.Item("Transfert") = Conversion.Convert.AmountToDecimal(HistoCrea.mntTransferts)
            tdrow.Item("Remboursement") = Conversion.Convert.AmountToDecimal(HistoCrea.mntRemboursements)
            tdrow.Item("Solde_Creance") = Conversion.Convert.AmountToDecimal(HistoCrea.mntSoldePeriode)

            'Contrôle de l'annulation du traitement
            If TraitementAnnule Then Return Nothing

            ' Each row adds 100 divided by the row count, and the bar only moves once dProgress
            ' passes its displayed position plus one. With 400 rows, for example, each row adds
            ' 0.25, so the first update comes at row 5 (1.25).
            dProgress += 100 / dtsHistoCrea.Tables(0).Rows.Count
            If dProgress > (fMain.ProgressBar.Position + 1) Then
                fMain.ProgressBar.Position = dProgress
                fMain.ProgressBar.LabelMessage = dProgress.ToString("0.0") & "%"
            End If

        Next

        ' Reached only when every row has been filled; a cancellation above returns before the
        ' period is added.
        sTitreEdition = sTitreEdition & ControlChars.CrLf & "Période " & cboEditionAvisPeriode.Texte

        Return dtsHistoCrea

    End Function

#End Region

#Region " Edition - Arborescence "

    '*******************************************************************************
    'Objet    : ChargeTabPageEditionBourSubvRap
    'Procédure : Charger et initialiser les composants de l'onglet TabPageEditionBourSubvRap
    '*******************************************************************************
    Private Sub ChargeTabPageEditionBourSubvRap()

        ' A single ValueList instance is assigned to all five sort combos below, so any change to
        ' its items shows in each of them.
        Dim vlTri As New Infragistics.Win.ValueList
        ' Sort labels are looked up in the Tri resource strings, using the Tri values as keys.
        Dim resmanager As New Resources.ResourceManager("VELRELIA.Ressources.Tri", GetType(Ressources.Ressources).Assembly)
        Dim oXMLEdit As XMLEdit

        ' All five filters belong to the bursary/subsidy application. Each one reads and writes
        ' its own file under FilterDir, named after its edition value.
        filterEditionBordereauBourse.Appli = Appli.BourseSubvention
        filterEditionBoursesAttribuees.Appli = Appli.BourseSubvention
        filterEditionSubventionsAttribuees.Appli = Appli.BourseSubvention
        filterEditionStatistiquesBoursesSubventions.Appli = Appli.BourseSubvention
        filterEditionRappelsAttribues.Appli = Appli.BourseSubvention

        filterEditionBordereauBourse.Fichier = FilterDir & "\" & EditionELRETRA.BordereauBourse
        filterEditionBoursesAttribuees.Fichier = FilterDir & "\" & EditionELRETRA.BoursesAttribuees
        filterEditionSubventionsAttribuees.Fichier = FilterDir & "\" & EditionELRETRA.SubventionsAttribuees
        filterEditionStatistiquesBoursesSubventions.Fichier = FilterDir & "\" & EditionELRETRA.StatistiquesBoursesSubventions
        filterEditionRappelsAttribues.Fichier = FilterDir & "\" & EditionELRETRA.RappelsAttribues

        'Charge les listes déroulantes
        vlTri.ValueListItems.Add(-1, " ")
        ' The -1 item, shown as a blank entry, comes first and stands for no sort selected.
        vlTri.ValueListItems.Add(Tri.Nom, resmanager.GetString(Tri.Nom))
        vlTri.ValueListItems.Add(Tri.Division, resmanager.GetString(Tri.Division))
        triEditionBordereauBourse.ValueList = vlTri
        triEditionBoursesAttribuees.ValueList = vlTri
        triEditionSubventionsAttribuees.ValueList = vlTri
        triEditionStatistiquesBoursesSubventions.ValueList = vlTri
        triEditionRappelsAttribues.ValueList = vlTri
        cboEditionBourSubvRapEtab.InitTous()
        cboEditionBourSubvRapPeriode.Init(Appli.BourseSubvention)

        'Lecture des parametres d'edition
        oXMLEdit = New XMLEdit(EditionDir & "\" & EditionELRETRA.BourseSubventionRapprochement)
        ' Restores the tab's last selections from the file that EditionBourSubvRap writes before
        ' each run, so the previous choices reappear when the tab loads.
        oXMLEdit.ReadSelect(tabPageEditionBourSubvRap)

        ' The establishment title label is shown only when more than one establishment is
        ' configured.
        lblTitreEditionBourSubvRapEtab.Visible = ListEtabConfig.Count > 1

        'Fonds de dotation et Conditions de recouvrement des rappels de bourses et de subventions 
        grdEditionBoursePart.Charger(TS_SelectGrid.TypeGrille.EditionFondDotation_BoursePart)
        ' Each grid is loaded with its own grid type; the five types list funding sources,
        ' recovery conditions, sources, subsidies and absence reasons.
        grdEditionBourseTaux.Charger(TS_SelectGrid.TypeGrille.EditionConditionRecouvrement_BourseTaux)
        grdEditionSource.Charger(TS_SelectGrid.TypeGrille.EditionSource)
        grdEditionSubvention.Charger(TS_SelectGrid.TypeGrille.EditionSubventionCaisse)
        grdEditionSubventionMotif.Charger(TS_SelectGrid.TypeGrille.EditionSubventionMotifAbsence)

    End Sub
    '*******************************************************************************
    'Objet    : EditionBourSubvRap
    'Procédure : Editions des bourses, subventions et rappels attribués
    '*******************************************************************************
    Private Function EditionBourSubvRap(ByRef iNumEdition As Integer, ByRef iIdEtab As Integer, ByRef sTitreEdition As String, ByRef filterEdition As TS_Filtrer, ByRef triEdition As TS_ComboTri) As DataSet

        Dim XMLEdit As XMLEdit
        Dim dtsEdition As DataSet = Nothing

        ' Selections are saved before anything is built, so they persist even when no option is
        ' chosen or the builder returns Nothing.
        XMLEdit = New XMLEdit(EditionDir & "\" & EditionELRETRA.BourseSubventionRapprochement)
        XMLEdit.WriteSelect(tabPageEditionBourSubvRap, True)

        ' With no option selected, none of the ByRef outputs are touched and the function returns
        ' Nothing.
        If optEditionBourSubvRap.Value <> Nothing Then

            'Récupère l'établissement
            iIdEtab = IIf(cboEditionBourSubvRapEtab.Value Is Nothing, 0, cboEditionBourSubvRapEtab.Value)

            ' The chosen option is matched, ignoring case, against the text of each EditionELRETRA
            ' value. An option value that matches no case leaves the dataset as Nothing, but the
            ' period is still added to the title.
            Select Case optEditionBourSubvRap.Value.ToString.ToLower
                Case EditionELRETRA.BordereauBourse.ToString.ToLower 'BORDEREAUX DE VERSEMENT
                    iNumEdition = EditionELRETRA.BordereauBourse
                    sTitreEdition = VELRELIA.Global.ELRETRA.GetEditionELRETRA_Titre(iNumEdition)
                    filterEdition = filterEditionBordereauBourse
                    triEdition = triEditionBordereauBourse
                    ' The progress bar is shown only while the builder runs, then hidden again.
                    fMain.ProgressBar.Visible = True
                    ' Unlike the other cases, this builder receives no title argument.
                    dtsEdition = Edition_BordereauBourse()
                    fMain.ProgressBar.Visible = False
                Case EditionELRETRA.BoursesAttribuees.ToString.ToLower 'BOURSES ATTRIBUEES
                    iNumEdition = EditionELRETRA.BoursesAttribuees
                    sTitreEdition = VELRELIA.Global.ELRETRA.GetEditionELRETRA_Titre(iNumEdition)
                    filterEdition = filterEditionBoursesAttribuees
                    triEdition = triEditionBoursesAttribuees
                    fMain.ProgressBar.Visible = True
                    dtsEdition = Edition_BoursesAttribuees(sTitreEdition)
                    fMain.ProgressBar.Visible = False
                Case EditionELRETRA.SubventionsAttribuees.ToString.ToLower 'SUBVENTIONS ATTRIBUEES
                    iNumEdition = EditionELRETRA.SubventionsAttribuees
                    sTitreEdition = VELRELIA.Global.ELRETRA.GetEditionELRETRA_Titre(iNumEdition)
                    filterEdition = filterEditionSubventionsAttribuees
                    triEdition = triEditionSubventionsAttribuees
                    fMain.ProgressBar.Visible = True
                    dtsEdition = Edition_SubventionsAttribuees(sTitreEdition)
                    fMain.ProgressBar.Visible = False
                Case EditionELRETRA.StatistiquesBoursesSubventions.ToString.ToLower 'STATISTIQUES BOURSES/SUBVENTIONS
                    iNumEdition = EditionELRETRA.StatistiquesBoursesSubventions
                    sTitreEdition = VELRELIA.Global.ELRETRA.GetEditionELRETRA_Titre(iNumEdition)
                    filterEdition = filterEditionStatistiquesBoursesSubventions
                    triEdition = triEditionStatistiquesBoursesSubventions
                    fMain.ProgressBar.Visible = True
                    dtsEdition = Edition_StatistiquesBoursesSubventions(sTitreEdition)
                    fMain.ProgressBar.Visible = False
                Case EditionELRETRA.RappelsAttribues.ToString.ToLower 'RAPPELS ATTRIBUES
                    iNumEdition = EditionELRETRA.RappelsAttribues
                    sTitreEdition = VELRELIA.Global.ELRETRA.GetEditionELRETRA_Titre(iNumEdition)
                    filterEdition = filterEditionRappelsAttribues
                    triEdition = triEditionRappelsAttribues
                    ' This case calls its builder without showing or hiding the progress bar.
                    dtsEdition = Edition_RappelsAttribues(sTitreEdition)
            End Select

            sTitreEdition &= ControlChars.CrLf & "Période " & cboEditionBourSubvRapPeriode.Texte

            'Si etab
            If Not cboEditionBourSubvRapEtab.Value Is Nothing AndAlso cboEditionBourSubvRapEtab.Value > 0 Then
                sTitreEdition &= ControlChars.CrLf & cboEditionBourSubvRapEtab.Texte
            End If

        End If

        ' Nothing is returned when no option is selected, when the option matches no case, or when
        ' the chosen builder itself returned Nothing.
        Return dtsEdition

    End Function

#End Region

End Class
