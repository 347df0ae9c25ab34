' Builds and prints the ValraZo reports of the collectivity form, and sets up its ValraZo tariff
' grid. ChargeTabPageEditionValraZo prepares the edition tab: period, filters, sort lists, printer
' and the last chosen report. EditionImpressionValraZo later reads the selected option and calls
' one of four data functions. It writes the resulting DataSet to an XML file named after the
' report number and opens frmCrystal to print it. The data functions either build SQL from the
' filter and sort controls or delegate to CollectiviteValraZo. A failing data function returns
' Nothing, which the print routine reports as having no data.
Imports VELRELIA.Data
Imports VELRELIA.Global
Imports VELRELIA.Variables
Imports VELRELIA.Web
Imports VELRELIA.ControlsLook
Imports VELRELIA.ControlsActif
Imports VELRELIA.Affichage
Imports VELRELIA.Donnees
Imports VELRELIA.Conversion
Imports VELRELIA.DateTime
Imports VELRELIA.Edition
Imports VELRELIA.Crystal
Imports VELRELIA.Passe

Partial Public Class frmCollectivite
    Inherits VELRELIA.Forms.FormTS

#Region " Windows Form Designer generated code "

#End Region

    '------------------------------------------------------------------------------------------------------


    Private Sub ModifGridBaremeTarifValraZo()

        ' Only the first band is configured, so every column referred to here must exist in the
        ' grid's root band.
        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand
        band = Me.grdBaremeTarifValraZo.Bands(0)

        ' The two id columns stay in the bound data but are hidden, and only the label and tariff
        ' choice remain visible.
        band.Columns("Bareme_Id").Hidden = True
        band.Columns("Tarif_Initial").Hidden = True

        Dim colonne As Infragistics.Win.UltraWinGrid.UltraGridColumn
        ' Captions come from rmLibelle with keys of the form "<form name>.<column key>", for
        ' example "frmCollectivite.Tarif_Id". Hidden columns also get a caption, so the resource
        ' file needs an entry for each column.
        For Each colonne In band.Columns
            colonne.Header.Caption = rmLibelle.GetString(Me.Name & "." & colonne.Key)
        Next

        ' The tariff column becomes a drop-down bound to the tariff list for the TS application.
        ' It is the one column highlighted in light green as editable.
        band.Columns("Tarif_Id").ValueList = VELRELIA.Global.Liste.ListeTarif(VELRELIA.Global.Appli.TS)
        band.Columns("Tarif_Id").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        band.Columns("Tarif_Id").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        band.Columns("Tarif_Id").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
        band.Columns("Tarif_Id").CellAppearance.BackColor = Color.LightGreen

        band.Columns("Bareme_Lib").Width = 100
        band.Columns("Tarif_Id").Width = 100

        ' Fixed widths apply to the first two visible columns, and the last column stretches to
        ' fill the remaining grid width.
        Me.grdBaremeTarifValraZo.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        Me.grdBaremeTarifValraZo.Pyjama()

    End Sub


#Region " ValraZo"

    Private Sub ChargeTabPageEditionValraZo()

        ' Gestion des droits d'accès
        VELRELIA.Global.Autorisation.AccesTab(VELRELIA.Global.Droit.droitTSCollecEdition, tabValraZo.Tabs("Edition"))

        ' The default set by InitPeriode is replaced at once by the slice of the year that
        ' contains today. For a run in May, the period becomes 1 April to 31 July of the current
        ' year.
        Me.tsPeriodeEditionValraZo.InitPeriode(TS_Periode.InitDate.MoisCourant)
        Select Case Now.Month
            Case 1, 2, 3
                Me.tsPeriodeEditionValraZo.DateDebut = New Date(Now.Year, 1, 1)
                Me.tsPeriodeEditionValraZo.DateFin = New Date(Now.Year, 3, 31)
            Case 4, 5, 6, 7
                Me.tsPeriodeEditionValraZo.DateDebut = New Date(Now.Year, 4, 1)
                Me.tsPeriodeEditionValraZo.DateFin = New Date(Now.Year, 7, 31)
            Case 8, 9, 10, 11, 12
                Me.tsPeriodeEditionValraZo.DateDebut = New Date(Now.Year, 8, 1)
                Me.tsPeriodeEditionValraZo.DateFin = New Date(Now.Year, 12, 31)
        End Select


        ' All three ValraZo filters are bound to the BL application rather than TS.
        Me.filterValraZoDossiersSaisis.Appli = Appli.BL
        Me.filterValraZoDossiersSaisis_AnneeProchaine.Appli = Appli.BL
        Me.filterValraZoElevesSansDossier.Appli = Appli.BL

        ' Each filter loads its settings from a file in FilterDir named by a number. The next-year
        ' filter uses 3402, although its report is also printed as 3401.
        Me.filterValraZoDossiersSaisis.Fichier = VELRELIA.Global.Variables.FilterDir & "\" & CStr(3401)
        Me.filterValraZoDossiersSaisis_AnneeProchaine.Fichier = VELRELIA.Global.Variables.FilterDir & "\" & CStr(3402)
        Me.filterValraZoElevesSansDossier.Fichier = VELRELIA.Global.Variables.FilterDir & "\" & CStr(3403)

        InitTriEditionValraZo()

        Me.cboImprimanteValraZo.Charger()
        Me.cboEditionEtabValraZo.Init()
        ' The accolade picture is shown only when the establishment combo holds more than one row.
        Me.pctEditionAccolade.Visible = (Me.cboEditionEtabValraZo.Rows.Count > 1)

        Dim objXML As XMLEdit
        ' This file (3400) is the one EditionImpressionValraZo writes, so the last chosen report
        ' is selected again on load.
        objXML = New XMLEdit(VELRELIA.Global.Variables.EditionDir & "\" & CStr(3400))
        objXML.ReadSelect(Me.tabPageEditionValraZo)

    End Sub

    Private Sub InitTriEditionValraZo()

        Dim liste As Infragistics.Win.ValueList
        liste = New Infragistics.Win.ValueList
        Dim resTri As Resources.ResourceManager

        ' Sort labels are read from the Tri resource table in the VELRELIA.Ressources assembly,
        ' using the Tri enum value as the key.
        resTri = New Resources.ResourceManager("VELRELIA.Ressources.Tri", GetType(VELRELIA.Ressources.Ressources).Assembly)
        ' The blank item with value -1 matches none of the Tri cases in the query builders, so it
        ' falls through to the default name sort.
        liste.ValueListItems.Add(-1, " ")
        liste.ValueListItems.Add(VELRELIA.Global.Tri.Service, resTri.GetObject(VELRELIA.Global.Tri.Service))
        liste.ValueListItems.Add(VELRELIA.Global.Tri.Classe, resTri.GetObject(VELRELIA.Global.Tri.Classe))
        liste.ValueListItems.Add(VELRELIA.Global.Tri.QF, resTri.GetObject(VELRELIA.Global.Tri.QF))

        ' The same ValueList instance is shared by the three sort combos.
        Me.triValraZoDossiersSaisis.ValueList = liste
        Me.triValraZoDossiersSaisis_AnneeProchaine.ValueList = liste
        Me.triValraZoElevesSansDossier.ValueList = liste

    End Sub

    Private Sub EditionImpressionValraZo()

        Dim dossier As String
        ' This holds only the directory for now. The report number and ".xml" are appended once
        ' the report is known.
        dossier = VELRELIA.Global.Variables.EditionDir & "\"


        '-----------------------------------------------------------
        ' Sauvegarde de la sélection du type d'onglet
        Dim objEdition As XMLEdit
        objEdition = New XMLEdit(VELRELIA.Global.Variables.EditionDir & "\" & CStr(3400))

        ' The chosen report type is saved to the same file that ChargeTabPageEditionValraZo reads,
        ' before any data is fetched.
        objEdition.WriteSelect(Me.tabPageEditionValraZo, False)

        '-----------------------------------------------------------

        Dim filterEdition As TS_Filtrer
        filterEdition = Nothing


        Dim triEdition As TS_ComboTri
        triEdition = Nothing

        Dim donnees As DataSet
        donnees = Nothing

        Dim etat As Integer
        etat = -1

        Dim titre As String
        titre = String.Empty

        Dim parm As New Hashtable
        Dim bAffiche As Boolean
        bAffiche = True


        ' Each case picks the data source, the Crystal report number, the title, the filter and
        ' sort controls, and whether a period line is added to the title. An option value matching
        ' no case leaves data as Nothing and etat at -1, which ends in the no-data message.
        Select Case Me.optEditionValraZo.Value.ToString
            Case "ValraZoDossiersSaisis"
                donnees = EditionValraZoDossiersSaisis(False)
                etat = 3401
                titre = "DOSSIERS RENMEMEX"
                filterEdition = Me.filterValraZoDossiersSaisis
                triEdition = Me.triValraZoDossiersSaisis
                titre += " (Année actuelle)"
                bAffiche = False


            Case "ValraZoDossiersSaisis_AnneeProchaine"
                donnees = EditionValraZoDossiersSaisis(True)
                etat = 3401
                titre = "DOSSIERS RENMEMEX"
                filterEdition = Me.filterValraZoDossiersSaisis_AnneeProchaine
                triEdition = Me.triValraZoDossiersSaisis_AnneeProchaine
                titre += " (Année prochaine)"
                bAffiche = False


            Case "ValraZoElevesSansDossier"
                donnees = EditionValraZoElevesSansDossier()
                etat = 3403
                titre = "ELEVES SANS DOSSIER RENMEMEX"
                filterEdition = Me.filterValraZoElevesSansDossier
                triEdition = Me.triValraZoElevesSansDossier
                bAffiche = False

            Case "TotalRepasReelsPrisParQualiteTranche"
                ' The explanation variant starts both flags at False. EditionExplicationRepasPris
                ' sets them ByRef, and they reach the report as named parameters.
                If Me.chkEditionValraZo_RepasPris_Explication.Checked Then
                    Dim bTypeNombre_2_DRRNC_Supprime As Boolean = False
                    Dim bTypeNombre_4_PsgMultHorsDRRNC_Supprime As Boolean = False

                    donnees = EditionExplicationRepasPris(bTypeNombre_2_DRRNC_Supprime, bTypeNombre_4_PsgMultHorsDRRNC_Supprime)
                    etat = 1192
                    titre = "Explication des repas pris"

                    ' The second title line is "<establishment number> - <combo text>". It is
                    ' looked up in ListEtabConfig with the combo's value as the key.
                    titre = titre & vbCrLf & VELRELIA.Global.Variables.ListEtabConfig(cboEditionEtabValraZo.Value).EtabInfos_Num_Etab.Trim & " - " & Me.cboEditionEtabValraZo.Texte

                    parm.Add("bTypeNombre_2_DRRNC_Supprime", bTypeNombre_2_DRRNC_Supprime)
                    parm.Add("bTypeNombre_4_PsgMultHorsDRRNC_Supprime", bTypeNombre_4_PsgMultHorsDRRNC_Supprime)
                Else
                    donnees = EditionTotalRepasReelsPrisParQualiteTranche()
                    etat = 1188
                    titre = "Nombre de repas pris"

                    titre = titre & vbCrLf & VELRELIA.Global.Variables.ListEtabConfig(cboEditionEtabValraZo.Value).EtabInfos_Num_Etab.Trim & " - " & Me.cboEditionEtabValraZo.Texte
                End If
                bAffiche = True
        End Select

        ' If processing was cancelled while data was being fetched, nothing is written or printed.
        If Me.TraitementAnnule Then Exit Sub

        ' For example, the pupils-without-file report writes to "<EditionDir>\3403.xml".
        dossier = dossier & (etat.ToString) & ".xml"

        If (bAffiche) Then
            ' The comparison uses short date strings, so the time of day is ignored. A single-day
            ' period gets a "Journée du" line, and any other period gets "Période du ... au ...".
            If Me.tsPeriodeEditionValraZo.DateDebut.ToShortDateString = Me.tsPeriodeEditionValraZo.DateFin.ToShortDateString Then
                titre = titre + vbCrLf + "Journée du " + VELRELIA.DateTime.DateTime.ToShortDateString(Me.tsPeriodeEditionValraZo.DateDebut, True)
            Else
                titre = titre + vbCrLf + "Période du " + Me.tsPeriodeEditionValraZo.DateDebut.ToShortDateString + " au " + Me.tsPeriodeEditionValraZo.DateFin.ToShortDateString
            End If
        End If

        ' A data function that already reported a database error returns Nothing, so the user then
        ' also sees this no-data message.
        If donnees Is Nothing OrElse donnees.Tables(0).Rows.Count = 0 Then
            'Indique que le traitement est terminé
            StopTraitement()
            MessageBox.Show(Me.rmMessage.GetString(Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        Try

            'Indique que le traitement est en cours
            StopAnnulation()

            ' The previous data file for the same report number is removed before the new data and
            ' schema are written.
            If System.IO.File.Exists(dossier) Then
                System.IO.File.Delete(dossier)
            End If

            donnees.WriteXml(dossier, System.Data.XmlWriteMode.WriteSchema)

            Dim frmEdition As frmCrystal

            frmEdition = New frmCrystal(Me.cboImprimanteValraZo.PrinterName)
            ' The PrintEtat overload is chosen by which of the sort and filter controls are
            ' present. The filter's WHERE clause is passed as readable text, and the sort value is
            ' passed as the Tri choice.
            If triEdition Is Nothing OrElse triEdition.DataValue Is Nothing Then
                If filterEdition Is Nothing Then
                    frmEdition.PrintEtat(etat, 1, titre, parm)
                Else
                    frmEdition.PrintEtat(etat, 1, titre, filterEdition.WhereValueToText, parm)
                End If
            Else
                If filterEdition Is Nothing Then
                    frmEdition.PrintEtat(etat, 1, titre, triEdition.DataValue, parm)
                Else
                    frmEdition.PrintEtat(etat, 1, titre, filterEdition.WhereValueToText, CType(triEdition.DataValue, VELRELIA.Global.Tri), parm)
                End If
            End If

            'Indique que le traitement est terminé
            StopTraitement()

            ' Processing is marked as finished before the modal preview opens. The form is
            ' disposed once the user closes it.
            frmEdition.ShowDialog()
            frmEdition.Dispose()

        Catch objException As Exception
            'Indique que le traitement est terminé
            StopTraitement()

            ' Any exception raised while writing the XML or building the print form is shown only
            ' as its message.
            MessageBox.Show(objException.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    '-- Edition Renmemex Dossiers Saisis

    Private Function EditionValraZoDossiersSaisis(ByVal bAnneeProchaine As Boolean) As DataSet

        Dim donnees As DataSet
        Dim requete, order As String

        donnees = Nothing

        Dim objFilterValraZoDossiersSaisis As TS_Filtrer
        objFilterValraZoDossiersSaisis = Nothing

        Dim objTriValraZoDossiersSaisis As TS_ComboTri
        objTriValraZoDossiersSaisis = Nothing

        ' Both reports share one query builder. The flag selects which filter and sort controls
        ' are read.
        If bAnneeProchaine Then
            objFilterValraZoDossiersSaisis = Me.filterValraZoDossiersSaisis_AnneeProchaine
            objTriValraZoDossiersSaisis = Me.triValraZoDossiersSaisis_AnneeProchaine
        Else
            objFilterValraZoDossiersSaisis = Me.filterValraZoDossiersSaisis
            objTriValraZoDossiersSaisis = Me.triValraZoDossiersSaisis
        End If

        ' The reports depend on these column names, so the two branches below alias their columns
        ' identically to keep report 3401 usable for both years.
        requete = "SELECT TSF_Hote.Etab_Id, EtabInfos_Num_Etab, Etab_Nom, TSF_Hote.Hote_Id, TSF_Hote.Hote_Elenom, TSF_Hote.Hote_Elepre, HoteInfos_Ine, TSF_Hote.Hote_Carte, Regime_Lib, Division_Divcod, "


        If bAnneeProchaine Then
            ' The fiscal income is divided by 100 and cast to a 4-byte integer with PostgreSQL's
            ' :: syntax. Next-year figures come from TSF_HoteInscription, and current-year figures
            ' come from TSF_HoteInfos and the tariff scale label.
            requete += " (HoteInscription_Revenu_Fiscal/100)::int4 AS Revenu_Fiscal, "
            requete += " HoteInscription_TypeJustQf AS TypeJustQF, "
            requete += " HoteInscription_Nom_Utilisateur AS Nom_Utilisateur, "
            requete += " HoteInscription_Prenom_Utilisateur AS Prenom_Utilisateur, "
            requete += " HoteInscription_Statut AS Statut, "
            requete += " HoteInscription_TrancheTarif AS TrancheTarif, "
        Else
            requete += " (HoteInfos_Revenu_Fiscal/100)::int4 AS Revenu_Fiscal, "
            requete += " HoteInfos_TypeJustQf AS TypeJustQF, "
            requete += " HoteInfos_Nom_Utilisateur AS Nom_Utilisateur, "
            requete += " HoteInfos_Prenom_Utilisateur AS Prenom_Utilisateur, "
            requete += " HoteInfos_Statut AS Statut, "
            requete += " Bareme_Lib AS TrancheTarif, "
        End If

        requete += " COL_IdfRegimeEleveRegime.Code AS QualiteValraZo "

        requete += " FROM TSF_Hote "
        requete += "   INNER JOIN TSF_HoteInfos ON TSF_HoteInfos.HoteInfos_Id = TSF_Hote.HoteInfos_Id "
        requete += "	INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = TSF_Hote.Etab_Id "
        requete += "	INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id "

        If bAnneeProchaine Then
            ' TSF_Regime is inner-joined on the inscription's Regime_Id, so hosts without an
            ' inscription row drop out despite the LEFT JOIN.
            requete += "   LEFT JOIN TSF_HoteInscription ON TSF_HoteInscription.Hote_Id = TSF_Hote.Hote_Id "
            requete += "   LEFT JOIN TSC_AnneeSco ON TSF_HoteInscription.AnneeSco_Id = TSC_AnneeSco.AnneeSco_Id "
            requete += "	INNER JOIN TSF_Regime ON TSF_HoteInscription.Regime_Id = TSF_Regime.Regime_Id"
        Else
            requete += "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
            requete += "	INNER JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
            requete += "	LEFT JOIN TSC_Bareme ON TSC_Bareme.Bareme_Id = TSF_HoteInfos.Bareme_Id "
        End If

        requete += "	INNER JOIN COL_IdfRegimeEleveRegime ON COL_IdfRegimeEleveRegime.Regime_Id = TSF_Regime.Regime_Id "

        ' Only hosts whose Hote_Elecom is the boursier or payeur communication type are listed.
        requete += " WHERE Hote_Elecom IN (" & CStr(TSCommunicationType.HoteBoursier) & "," & CStr(TSCommunicationType.HotePayeur) & ")"

        ' Est-ce que c'est une édition ou un récapitulatif de dossiers ?
        If bAnneeProchaine Then
            ' The next-year report keeps inscriptions whose school-year text starts with the
            ' school year computed for one year from today.
            requete += " AND AnneeSco_Annee_Sco LIKE '" + VELRELIA.Global.Data.GetAnneeScolaire(Now.AddYears(1)) + "%'"
        Else
            ' For the current year, having a file means a non-empty TypeJustQf. Pupils in an
            ' outgoing division are excluded.
            requete += " AND (HoteInfos_TypeJustQf IS NOT NULL AND LENGTH(HoteInfos_TypeJustQf) > 0) "
            requete += " AND (Division_Sortante IS NULL OR Division_Sortante = False) "
        End If

        requete += "   AND Hote_Supprime = False "

        ' A checked filter appends its WhereValue as is after the preceding conditions. Otherwise
        ' the list is limited to the establishments the user is authorised for.
        If objFilterValraZoDossiersSaisis.Checked Then
            requete += objFilterValraZoDossiersSaisis.WhereValue
        Else
            requete += " AND TSF_Hote.Etab_Id IN (" & VELRELIA.Global.Autorisation.GetListEtab() & ") "
        End If

        ' This restriction is applied whether or not the filter is checked, so only establishments
        ' concerned by ValraZo can appear.
        requete += " AND TSF_Hote.Etab_Id IN (" & VELRELIA.Global.Collectivite.GetListeEtabConcernes(CollectiviteSpecificite.ValraZo) & ") "

        Dim tri As VELRELIA.Global.Tri
        tri = objTriValraZoDossiersSaisis.DataValue

        ' Rows are always grouped by establishment first. The chosen direction applies only to the
        ' selected key. With the Classe sort, for example, the order is Etab_Id, then
        ' Division_Divcod in that direction, then name and first name.
        If tri = VELRELIA.Global.Tri.Classe Then
            order = " ORDER BY TSF_Hote.Etab_Id, Division_Divcod " & objTriValraZoDossiersSaisis.Ordre.ToString & ", Hote_EleNom, Hote_ElePre "
        ElseIf tri = VELRELIA.Global.Tri.QF Then
            order = " ORDER BY TSF_Hote.Etab_Id, TrancheTarif " & objTriValraZoDossiersSaisis.Ordre.ToString & ", Hote_EleNom, Hote_ElePre "
        Else
            order = " ORDER BY TSF_Hote.Etab_Id, Hote_EleNom " & objTriValraZoDossiersSaisis.Ordre.ToString & ", Hote_ElePre "
        End If

        requete += order

        ' On failure the database error is shown and Nothing is returned to the caller.
        If Not VELRELIA.Global.Variables.BDD.ExecuteSelect(requete, "ValraZoDossiersSaisis", donnees) Then
            MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        Return donnees

    End Function

    '-- Edition Renmemex Eleves Sans Dossier

    Private Function EditionValraZoElevesSansDossier() As DataSet

        Dim donnees As DataSet
        Dim requete, order As String

        donnees = Nothing

        ' Unlike the file report, this query has no Hote_Elecom restriction and has no next-year
        ' variant.
        requete = "SELECT TSF_Hote.Etab_Id, EtabInfos_Num_Etab, Etab_Nom, TSF_Hote.Hote_Id, TSF_Hote.Hote_Elenom, TSF_Hote.Hote_Elepre, HoteInfos_Ine, TSF_Hote.Hote_Carte, Regime_Lib, Division_Divcod, "

        requete += " COL_IdfRegimeEleveRegime.Code AS QualiteValraZo "

        requete += " FROM TSF_Hote "
        requete += "   INNER JOIN TSF_HoteInfos ON TSF_HoteInfos.HoteInfos_Id = TSF_Hote.HoteInfos_Id "
        requete += "	INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = TSF_Hote.Etab_Id "
        requete += "	INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id "
        requete += "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        requete += "	INNER JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        requete += "	INNER JOIN COL_IdfRegimeEleveRegime ON COL_IdfRegimeEleveRegime.Regime_Id = TSF_Regime.Regime_Id "

        ' This is the complement of the has-file test in EditionValraZoDossiersSaisis. NULL and
        ' empty strings both count as having no file.
        requete += " WHERE (HoteInfos_TypeJustQf IS NULL OR LENGTH(HoteInfos_TypeJustQf) = 0) "


        ' The same authorisation fallback and ValraZo establishment restriction apply as in
        ' EditionValraZoDossiersSaisis.
        If Me.filterValraZoElevesSansDossier.Checked Then
            requete += filterValraZoElevesSansDossier.WhereValue
        Else
            requete += " AND TSF_Hote.Etab_Id IN (" & VELRELIA.Global.Autorisation.GetListEtab() & ") "
        End If

        requete += " AND TSF_Hote.Etab_Id IN (" & VELRELIA.Global.Collectivite.GetListeEtabConcernes(CollectiviteSpecificite.ValraZo) & ") "
        requete += " AND (Division_Sortante IS NULL OR Division_Sortante = False) "
        requete += " AND TSF_Hote.Hote_Supprime = False "

        Dim tri As VELRELIA.Global.Tri
        tri = triValraZoElevesSansDossier.DataValue

        ' Only Classe changes the order here. QF and the blank item both sort by name.
        If tri = VELRELIA.Global.Tri.Classe Then
            order = " ORDER BY TSF_Hote.Etab_Id, Division_Divcod " & triValraZoElevesSansDossier.Ordre.ToString & ", Hote_EleNom, Hote_ElePre "
        Else
            order = " ORDER BY TSF_Hote.Etab_Id, Hote_EleNom " & triValraZoElevesSansDossier.Ordre.ToString & ", Hote_ElePre "
        End If

        requete += order

        If Not VELRELIA.Global.Variables.BDD.ExecuteSelect(requete, "ValraZoElevesSansDossier", donnees) Then
            MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        Return donnees

    End Function

    '-- Edition Renmemex Total Repas Repas Réels Pris Par Qualité Et Tranche

    Private Function EditionTotalRepasReelsPrisParQualiteTranche() As DataSet

        Dim donnees As New DataSet

        ' Meal counts are fetched only for an establishment flagged for ValraZo. Otherwise a
        ' warning is shown and Nothing is returned, which then leads to the no-data message.
        If VELRELIA.Global.Collectivite.IsEtabConcerne(cboEditionEtabValraZo.Value, CollectiviteSpecificite.ValraZo) Then
            Dim bBloquageRepasProduit_NonTraites As Boolean = False
            Dim sBloquageRepasProduit_NonTraites_Libelle As String = ""
            Dim sBloquageRepasProduit_NonTraites_ElevesConcernes As String = ""

            ' The end date is moved to midnight of the following day, so the whole last day is
            ' included. A period ending on the 31st passes the 1st of the next month at 00:00. The
            ' blocking outputs are filled by the call but not used here.
            donnees = [Global].CollectiviteValraZo.GetRepasPris(cboEditionEtabValraZo.Value, Me.tsPeriodeEditionValraZo.DateDebut.Date, Me.tsPeriodeEditionValraZo.DateFin.AddDays(1).Date _
                                                        , sBloquageRepasProduit_NonTraites_Libelle, sBloquageRepasProduit_NonTraites_ElevesConcernes _
                                                        , bBloquageRepasProduit_NonTraites)
        Else
            MessageBox.Show("L'établissement sélectionné n'est pas lié à RENMEMEX.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return Nothing
        End If

        Return donnees
    End Function

    '-- Edition Renmemex Explication des Repas Pris

    Private Function EditionExplicationRepasPris(ByRef bTypeNombre_2_DRRNC_Supprime As Boolean, ByRef bTypeNombre_4_PsgMultHorsDRRNC_Supprime As Boolean) As DataSet

        Dim donnees As New DataSet

        If VELRELIA.Global.Collectivite.IsEtabConcerne(cboEditionEtabValraZo.Value, CollectiviteSpecificite.ValraZo) Then

            ' The two ByRef flags are passed straight through, so the values set by
            ' GetExplicationRepasPris reach EditionImpressionValraZo's report parameters.
            donnees = [Global].CollectiviteValraZo.GetExplicationRepasPris(cboEditionEtabValraZo.Value, Me.tsPeriodeEditionValraZo.DateDebut.Date, Me.tsPeriodeEditionValraZo.DateFin.AddDays(1).Date _
                                                        , bTypeNombre_2_DRRNC_Supprime, bTypeNombre_4_PsgMultHorsDRRNC_Supprime)
        Else
            MessageBox.Show("L'établissement sélectionné n'est pas lié à RENMEMEX.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return Nothing
        End If

        Return donnees
    End Function


#End Region

    '----------------------------------------------------------------

#Region " Alsace"


    Private Sub ChargeTabAlsace()

        ' The selected tab's Tag is set to True before its page is loaded by key. Controls are
        ' then switched out of edit mode with ModeControlCollectivite(False).
        tabAlsace.SelectedTab.Tag = True
        Select Case tabAlsace.SelectedTab.Key
            Case "Configuration"
                ChargeTabPageConfiguration(CollectiviteSpecificite.Alsace)
            Case "Tarifs"
                ChargeTabPageTarif()
            Case "Export"
                ChargeTabPageExport()
        End Select
        ModeControlCollectivite(False)

    End Sub


#End Region

    ''' <summary>
    ''' The checked state is flipped here only when Hyper.IsHyperOk() returns True. Otherwise the
    ''' box keeps the value it has when the handler runs.
    ''' </summary>
    Private Sub chkConfig1Septembre_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkConfig1Septembre.Click

        If Hyper.IsHyperOk() Then
            chkConfig1Septembre.Checked = Not chkConfig1Septembre.Checked
        Else
            chkConfig1Septembre.Checked = chkConfig1Septembre.Checked
        End If
    End Sub
End Class
