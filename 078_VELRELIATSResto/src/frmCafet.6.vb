' Builds the cafeteria printed reports. EditionImpression runs one query, chosen by the selected
' edition tab and its options, and writes the DataSet with its schema to an XML file named after
' the report id in the edition folder. It then passes that report id, a title, the filter text,
' the sort and a parameter table to a Crystal viewer form. The passage queries read the shared
' period picker, till grid, usage checkboxes and passage filter to build their WHERE clauses. The
' family and sub-family combos narrow the article grid shown on the article tab.
Partial Public Class frmCafet
    Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' Turns Journal_Mode codes into labels inside the SQL CASE of EditionPassage, so it must be
    ''' assigned before that query is built or GetString fails on Nothing.
    ''' </summary>
    Dim rmMode As System.Resources.ResourceManager


#Region "Fonctions Editions"
    ''' <summary>
    ''' Picks the query, the report id and the title from the tab key, then adds the period and
    ''' usage lines to the title. An empty or failed result stops with a message; otherwise it
    ''' exports the data and opens the viewer.
    ''' </summary>
    Private Sub EditionImpression()
        Dim ds As DataSet = Nothing
        Dim param As System.Collections.Hashtable

        Dim filterControl As VELRELIA.ControlsActif.TS_Filtrer
        Dim triControl As VELRELIA.ControlsLook.TS_ComboTri
        Dim IdEtat As Integer
        Dim TitreEtat As String = String.Empty
        Dim FichierEtat As String

        param = New System.Collections.Hashtable
        filterControl = Nothing
        triControl = Nothing
        ' bUseStagiaire goes into every report's parameters except the receipts report, whose
        ' table is cleared further down.
        Dim oUseStagiaire As Boolean = CType(VELRELIA.Global.Variables.ListParametre("UseStagiaire").Parametre_Valeur, Boolean)
        param.Add("bUseStagiaire", oUseStagiaire)
        FichierEtat = VELRELIA.Global.Variables.EditionDir & "\"

        ' Both sides are lower-cased, so the casing of a tab key does not change the match.
        Select Case tabEdition.SelectedTab.Key.ToLower

            Case "Passage".ToLower
                ' A sort value of 14 switches to the per-user query and report 348. Any other
                ' value uses EditionPassage, with report 346 when the recap option is "Jour" and
                ' 341 otherwise.
                If triEditionPassage.DataValue <> Nothing AndAlso CType(triEditionPassage.DataValue, Integer) = 14 Then
                    ds = EditionPassageParUtilisateur()
                    IdEtat = 348
                Else
                    ds = EditionPassage()
                    If optEditionRecap.Value = "Jour" Then
                        IdEtat = 346
                    Else
                        IdEtat = 341
                    End If
                End If
                TitreEtat = "PASSAGES CAFETERIA"
                filterControl = filterEditionPassage
                triControl = triEditionPassage
                Dim oUseCJ As Boolean = CType(VELRELIA.Global.Variables.ListParametre("UseCarteJetable").Parametre_Valeur, Boolean)
                param.Add("bUseCJ", oUseCJ)
                ' The same "Euro" option decides in the queries whether amounts are summed in
                ' euros or in points.
                param.Add("bEuro", (optEditionPassageValeur.Value = "Euro"))

            Case "Article".ToLower
                ds = EditionArticleConsomme()
                IdEtat = 342
                ' Each usage checkbox becomes a boolean report parameter, so the report can show
                ' only the usages that were ticked.
                param.Add("bUsePDej", IsUsageCoche(VELRELIA.Global.Usage.PetitDejeuner))
                param.Add("bUseColl", IsUsageCoche(VELRELIA.Global.Usage.PetitDejeunerColl))
                param.Add("bUseDej", IsUsageCoche(VELRELIA.Global.Usage.Dejeuner))
                param.Add("bUseGouter", IsUsageCoche(VELRELIA.Global.Usage.Gouter))
                param.Add("bUseDiner", IsUsageCoche(VELRELIA.Global.Usage.Diner))
                param.Add("bUseExtra", IsUsageCoche(VELRELIA.Global.Usage.Extra))
                TitreEtat = "ARTICLES CONSOMMES"
                filterControl = filterEditionArticle
                Dim oUseCJ As Boolean = CType(VELRELIA.Global.Variables.ListParametre("UseCarteJetable").Parametre_Valeur, Boolean)
                param.Add("bUseCJ", oUseCJ)

            ' No sort control is assigned here, so triControl stays Nothing and printing takes a
            ' branch without a sort.
            Case "Synthese".ToLower
                filterControl = filterEditionSynthese
                ' If the option is neither "conso" nor "encaiss", ds stays Nothing and the method
                ' ends with the no-data message.
                Select Case optEditionSynthese.Value
                    Case "conso"
                        ds = EditionSynthese()
                        IdEtat = 343
                        TitreEtat = "SYNTHESE"
                        Dim oUseCJ As Boolean = CType(VELRELIA.Global.Variables.ListParametre("UseCarteJetable").Parametre_Valeur, Boolean)
                        param.Add("bUseCJ", oUseCJ)
                    Case "encaiss"
                        ds = EditionEncaissements()
                        IdEtat = 347
                        TitreEtat = "ENCAISSEMENTS BORNE CAFETERIA"
                        ' Clearing drops bUseStagiaire, so the receipts report receives an empty
                        ' parameter table.
                        param.Clear()
                End Select
        End Select

        ' Comparing short date strings ignores the time of day. A start and end on the same
        ' calendar day give a "Journée du" line; any other range gives "Période du … au …".
        If dtEditionPeriode.DateDebut.ToShortDateString = dtEditionPeriode.DateFin.ToShortDateString Then
            TitreEtat &= vbCrLf & "Journée du " & VELRELIA.DateTime.DateTime.ToShortDateString(dtEditionPeriode.DateDebut, True)
        Else
            TitreEtat &= vbCrLf & "Période du " & dtEditionPeriode.DateDebut.ToShortDateString & " au " & dtEditionPeriode.DateFin.ToShortDateString
        End If

        TitreEtat = TitreEtat & vbCrLf & chkEditionUsage.ValeurToText
        ' For example, report 341 gives EditionDir\341.xml.
        FichierEtat = FichierEtat & IdEtat.ToString & ".xml"

        ' Nothing covers both a failed query, which has already shown its own error, and an
        ' unmatched synthesis option. Only the first table is checked for rows.
        If ds Is Nothing OrElse ds.Tables(0).Rows.Count = 0 Then
            StopTraitement()
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Try
            StopAnnulation()
            ' Any file left by an earlier print of the same report is removed before the new data
            ' is written.
            If System.IO.File.Exists(FichierEtat) Then
                System.IO.File.Delete(FichierEtat)
            End If
            ' WriteSchema stores the column types with the rows, so the file can be read back with
            ' its typed columns.
            ds.WriteXml(FichierEtat, XmlWriteMode.WriteSchema)

            Dim crystal As VELRELIA.Crystal.frmCrystal = New VELRELIA.Crystal.frmCrystal(cboImprimante.PrinterName)
            ' One of four PrintEtat overloads is used, depending on whether a sort value and a
            ' filter control are present.
            If triControl Is Nothing OrElse triControl.DataValue Is Nothing Then
                If filterControl Is Nothing Then
                    crystal.PrintEtat(IdEtat, 1, TitreEtat, param)
                Else
                    crystal.PrintEtat(IdEtat, 1, TitreEtat, filterControl.WhereValueToText, param)
                End If
            Else
                If filterControl Is Nothing Then
                    crystal.PrintEtat(IdEtat, 1, TitreEtat, triControl.DataValue, param)
                Else
                    ' The sort value is cast to the Tri enum only in the overload that also takes
                    ' the filter text.
                    crystal.PrintEtat(IdEtat, 1, TitreEtat, filterControl.WhereValueToText, CType(triControl.DataValue, VELRELIA.Global.Tri), param)
                End If
            End If

            ' Processing is stopped before the modal viewer opens, and the viewer is disposed once
            ' it closes.
            StopTraitement()
            crystal.ShowDialog()
            crystal.Dispose()
        Catch ex As Exception
            StopTraitement()
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "Edition Passage"
    ''' <summary>
    ''' The filter file path ends with the numeric value of the Passage edition. The sort list
    ''' starts with a blank entry of value -1, followed by five Tri values labelled from the Tri
    ''' resources by their numbers.
    ''' </summary>
    Private Sub ChargeTabPageEditionPassage()
        'filtre sur les passage
        filterEditionPassage.Appli = VELRELIA.Global.Appli.Cafet
        filterEditionPassage.Fichier = VELRELIA.Global.Variables.FilterDir & "\" & CInt(VELRELIA.Edition.Cafeteria.Passage)

        'Combo Tri
        Dim listeTri As New Infragistics.Win.ValueList
        Dim rmTri As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Tri", GetType(VELRELIA.Ressources.Ressources).Assembly)

        listeTri.ValueListItems.Add(-1, " ")
        listeTri.ValueListItems.Add(VELRELIA.Global.Tri.Etage, rmTri.GetString(CStr(VELRELIA.Global.Tri.Etage)))
        listeTri.ValueListItems.Add(VELRELIA.Global.Tri.NomPrenom, rmTri.GetString(CStr(VELRELIA.Global.Tri.NomPrenom)))
        listeTri.ValueListItems.Add(VELRELIA.Global.Tri.Chambre, rmTri.GetString(CStr(VELRELIA.Global.Tri.Chambre)))
        listeTri.ValueListItems.Add(VELRELIA.Global.Tri.Jet, rmTri.GetString(CStr(VELRELIA.Global.Tri.Jet)))
        listeTri.ValueListItems.Add(VELRELIA.Global.Tri.Utilisateur, rmTri.GetString(CStr(VELRELIA.Global.Tri.Utilisateur)))
        triEditionPassage.ValueList = listeTri

    End Sub

    ''' <summary>
    ''' Returns one row per host or disposable card, tariff, till, mode, usage and action timestamp.
    ''' Because the timestamp is grouped on, NombrePassages counts distinct journal serial numbers
    ''' within each of those groups.
    ''' </summary>
    Private Function EditionPassage() As DataSet
        Dim ds As DataSet = Nothing
        Dim sSql As String
        Dim sWhere As String

        ' A passage with no host falls back to the disposable card. Its id and card number come
        ' from TSF_Jet, and its name becomes "Carte Jetable " followed by Jet_Utilisateur.
        sSql = "SELECT COALESCE(TSF_Hote.Hote_Id, TSF_Jet.Jet_Id) AS Hote_Id,"
        sSql &= "	COALESCE(TSF_Hote.Hote_Elenom, 'Carte Jetable ' || TSF_Jet.Jet_Utilisateur) AS Hote_Elenom,"
        sSql &= "	TSF_Hote.Hote_Elepre, TSF_Division.Division_Divcod, "
        sSql &= "	COALESCE(TSF_Hote.Hote_Carte, TSF_Jet.Jet_CJ) AS Hote_Carte,"
        sSql &= "	TSC_JournalResto.JournalResto_Borne, "
        sSql &= "   Journal_Date_Heure_Action,"
        'Mode
        sSql &= "	CASE TSC_Journal.Journal_Mode "
        ' Mode labels are inserted as SQL literals from rmMode. A mode other than these three
        ' gives NULL.
        sSql &= "		WHEN " & CInt(VELRELIA.Global.Mode.Default).ToString & " THEN '" & rmMode.GetString(CInt(VELRELIA.Global.Mode.Default)) & "' "
        sSql &= "		WHEN " & CInt(VELRELIA.Global.Mode.Manuelle).ToString & " THEN '" & rmMode.GetString(CInt(VELRELIA.Global.Mode.Manuelle)) & "' "
        sSql &= "		WHEN " & CInt(VELRELIA.Global.Mode.ChambreFroide).ToString & " THEN '" & rmMode.GetString(CInt(VELRELIA.Global.Mode.ChambreFroide)) & "' "
        sSql &= "	END AS Hote_Mode, "

        sSql &= "	CASE TSC_Journal.Journal_Usage "
        ' One WHEN branch is written for every value of the Usage enum, with its label taken from
        ' rmUsage.
        For Each iValue As Integer In [Enum].GetValues(GetType(VELRELIA.Global.Usage))
            sSql &= "		WHEN " & iValue.ToString & " THEN '" & rmUsage.GetObject(CStr(iValue)) & "' "
        Next
        sSql &= "	END AS Journal_Usage_Lib, "
        sSql &= "	Journal_Usage, "

        'Prix
        sSql &= "	Journal_Num_Tarif, Journal_Lib_Tarif, Regime_Lib,"
        ' A missing host type is reported as the numeric value of TypeHote.Inconnu.
        sSql &= "	COALESCE(Hote_Elecom," & CInt(VELRELIA.Global.TypeHote.Inconnu).ToString & ") As Hote_Elecom,"
        sSql &= "	COUNT(DISTINCT TSC_Journal.Journal_Num_Serie) AS NombrePassages, "
        ' In euro mode the debit amount is summed. In points mode the inner join to CFT_Conso
        ' drops journal lines that have no consumption row. The other amount column is a typed
        ' NULL, so both modes return the same columns.
        If optEditionPassageValeur.Value = "Euro" Then
            sSql &= "	SUM(TSC_Journal.Journal_Mnt_Debit) AS Mnt_Debit_Euro, "
            sSql &= "   Null::Integer As Mnt_Debit_Points "
            sSql &= " FROM TSC_Journal "
        Else
            sSql &= "	Null::Integer As Mnt_Debit_Euro, "
            sSql &= "   SUM(Conso_Nb_Point) As Mnt_Debit_Points"
            sSql &= " FROM TSC_Journal "
            sSql &= "  INNER JOIN CFT_Conso ON TSC_Journal.Journal_Id = CFT_Conso.Journal_id"
        End If
        sSql &= "	LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        sSql &= "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        sSql &= "	INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
        sSql &= "	LEFT JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
        sSql &= "	LEFT JOIN TSF_Jet ON TSF_Jet.Jet_Id = TSC_Journal.Jet_Id "
        sSql &= "	LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "
        sSql &= "   LEFT JOIN TSF_Quota ON TSF_Jet.Jet_Id = TSF_Quota.Jet_Id"
        sSql &= "	LEFT JOIN TSF_Regime ON TSC_Journal.Regime_Id = TSF_Regime.Regime_Id"
        sSql &= " WHERE TSC_Journal.Journal_Passage_Ok"
        sSql &= "	AND TSC_Journal.Journal_Acte = " & CInt(VELRELIA.Global.Acte.Repas)
        ' The range runs from the start day up to, but not including, the day after the end, so
        ' the whole end day is covered.
        sSql &= "	AND TSC_Journal.Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(dtEditionPeriode.DateDebut.ToShortDateString) & " "
        sSql &= "	AND TSC_Journal.Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(dtEditionPeriode.DateFin.AddDays(1).ToShortDateString) & " "
        ' An empty string from the till grid means no till restriction. Otherwise the value is
        ' inserted as an IN list.
        sWhere = grdEditionCaisse.Valeur
        If Not sWhere.Equals(String.Empty) Then
            sSql &= " AND JournalResto_Borne In (" & sWhere & ")"
        End If
        sWhere = chkEditionUsage.Valeur
        If Not sWhere.Equals(String.Empty) Then
            sSql &= " AND Journal_Usage IN (" & sWhere & ") "
        End If
        ' A checked filter appends its own WHERE text instead of the establishment restriction.
        ' Without it, a row is kept when its host or its card's distributor belongs to an
        ' authorised establishment.
        If filterEditionPassage.Checked Then
            sSql &= filterEditionPassage.WhereValue
        Else
            sSql &= " AND (TSF_Hote.Etab_Id IN (" & VELRELIA.Global.Autorisation.GetListEtab & ") "
            sSql &= " OR TSF_JetDistrib.Etab_Id IN (" & VELRELIA.Global.Autorisation.GetListEtab & ")) "
        End If
        ' Every selected column that is not aggregated has to appear in this GROUP BY.
        sSql &= " GROUP BY TSC_Journal.Hote_Id, TSF_hote.Hote_Id, TSF_Jet.Jet_Id, Jet_Utilisateur, Jet_Cj, Journal_Lib_Tarif,"
        sSql &= "	TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Division.Division_Divcod, TSF_Regime.Regime_Lib, TSF_Hote.Hote_Carte, "
        sSql &= "	Journal_Mode, Hote_EleCom, TSC_Journal.Journal_Num_Tarif, TSC_JournalResto.JournalResto_Borne,"
        sSql &= "	Journal_Usage, Journal_Usage_Lib, Journal_Date_Heure_Action"
        sSql &= " ORDER BY Hote_Elenom, Hote_Elepre "

        If Not VELRELIA.Global.Variables.BDD.ExecuteSelect(sSql, "Passage", ds) Then
            MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        Return ds
    End Function

    ''' <summary>
    ''' Returns one row per till, day, user and service, with the first and last passage times, the
    ''' distinct passage count and the amount in euros or points. The till is labelled as its
    ''' number, " - " and Caisse_Lib.
    ''' </summary>
    Private Function EditionPassageParUtilisateur() As DataSet
        Dim ds As DataSet = Nothing
        Dim sSql As String
        Dim sWhere As String

        sSql = "SELECT 	(TSC_JournalResto.JournalResto_Borne || ' - ' || Caisse_Lib) As Caisse,"
        sSql &= " Date(Journal_Date_Heure_Action) As Jour, Journal_User,"
        sSql &= " MIN(Journal_Date_Heure_Action) As Jour_Mini,"
        sSql &= " MAX(Journal_Date_Heure_Action) As Jour_Maxi,"
        sSql &= " COUNT(DISTINCT TSC_Journal.Journal_Num_Serie) AS NombrePassages,"
        sSql &= " JournalResto_Cft_Service,"
        If optEditionPassageValeur.Value = "Euro" Then
            sSql &= "	SUM(TSC_Journal.Journal_Mnt_Debit) AS Mnt_Debit_Euro, "
            sSql &= "   Null::Integer As Mnt_Debit_Points "
            sSql &= " FROM TSC_Journal "
        Else
            sSql &= "	Null::Integer As Mnt_Debit_Euro, "
            sSql &= "   SUM(Conso_Nb_Point) As Mnt_Debit_Points"
            sSql &= " FROM TSC_Journal "
            sSql &= "  INNER JOIN CFT_Conso ON TSC_Journal.Journal_Id = CFT_Conso.Journal_id"
        End If
        sSql &= "	LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id"
        sSql &= "	INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id"
        sSql &= "	LEFT JOIN CFT_Caisse ON TSC_JournalResto.JournalResto_Borne = CFT_Caisse.Caisse_Num"
        sSql &= "	LEFT JOIN TSF_Jet ON TSF_Jet.Jet_Id = TSC_Journal.Jet_Id"
        sSql &= "	LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id"
        sSql &= " WHERE TSC_Journal.Journal_Passage_Ok"
        sSql &= "	AND TSC_Journal.Journal_Acte = " & CInt(VELRELIA.Global.Acte.Repas)
        sSql &= "	AND TSC_Journal.Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(dtEditionPeriode.DateDebut.ToShortDateString) & " "
        sSql &= "	AND TSC_Journal.Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(dtEditionPeriode.DateFin.AddDays(1).ToShortDateString) & " "
        sWhere = grdEditionCaisse.Valeur
        If Not sWhere.Equals(String.Empty) Then
            sSql &= " AND JournalResto_Borne In (" & sWhere & ")"
        End If
        sWhere = chkEditionUsage.Valeur
        If Not sWhere.Equals(String.Empty) Then
            sSql &= " AND Journal_Usage IN (" & sWhere & ") "
        End If
        If filterEditionPassage.Checked Then
            sSql &= filterEditionPassage.WhereValue
        Else
            sSql &= " AND (TSF_Hote.Etab_Id IN (" & VELRELIA.Global.Autorisation.GetListEtab & ") "
            sSql &= " OR TSF_JetDistrib.Etab_Id IN (" & VELRELIA.Global.Autorisation.GetListEtab & ")) "
        End If
        ' Grouping on Date() rather than on the timestamp merges all of a user's passages at a
        ' till on one day into a single row.
        sSql &= " GROUP BY JournalResto_Borne, Caisse_Lib, Journal_User, Date(Journal_Date_Heure_Action), JournalResto_Cft_Service"
        sSql &= " ORDER BY Date(Journal_Date_Heure_Action), JournalResto_Borne "

        ' On failure it shows the database error and returns Nothing, so the caller then also
        ' shows its no-data message.
        If Not VELRELIA.Global.Variables.BDD.ExecuteSelect(sSql, "Passage", ds) Then
            MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        Return ds
    End Function
#End Region

#Region "Edition Article"
    ''' <summary>
    ''' Points the article filter at its file, named by the numeric ArticleConsommes value, then
    ''' loads the article grid and the top-level family combo.
    ''' </summary>
    Private Sub ChargeTabPageEditionArticle()
        filterEditionArticle.Appli = VELRELIA.Global.Appli.Cafet
        filterEditionArticle.Fichier = VELRELIA.Global.Variables.FilterDir & "\" & CInt(VELRELIA.Edition.Cafeteria.ArticleConsommes)

        SelectListeEditionArticle()
        SelectComboEditionFamille()
    End Sub

    ''' <summary>
    ''' A selected sub-family takes precedence. A selected family lists its own articles plus those
    ''' whose family's parent is that family, and with neither selected every article is listed. An
    ''' empty combo text, including the blank row, counts as no choice.
    ''' </summary>
    Private Sub SelectListeEditionArticle()
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        Dim sSql As String = " SELECT CFT_Article.Article_Id, CFT_Article.Article_Lib,"
        sSql &= "	CFT_Famille.Famille_Id, CFT_Famille.Famille_Famille_Id"
        sSql &= " FROM CFT_Article "
        sSql &= "	LEFT JOIN CFT_Famille ON CFT_Article.Famille_Id = CFT_Famille.Famille_Id "

        If cboEditionSousFamille.Text <> "" Then
            sSql &= " WHERE CFT_Famille.Famille_Id = " & cboEditionSousFamille.Value
        ElseIf cboEditionFamille.Text <> "" Then
            sSql &= " WHERE CFT_Famille.Famille_Id = " & cboEditionFamille.Value
            sSql &= " OR Famille_Famille_Id = " & cboEditionFamille.Value
        End If
        sSql &= " ORDER BY CFT_Article.Article_Lib "

        ' The grid is loaded from the query, with column captions looked up in rmLibelle under
        ' this form's name.
        grdEditionArticle.Charger(sSql, Me.Name, rmLibelle)
        ModifGridEditionArticle()
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Fleche)
    End Sub

    ''' <summary>
    ''' The family id columns are kept in the grid's data but hidden from view.
    ''' </summary>
    Private Sub ModifGridEditionArticle()
        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = grdEditionArticle.Bands(0)
        band.Columns("Famille_Id").Hidden = True
        band.Columns("Famille_Famille_Id").Hidden = True
    End Sub

    ''' <summary>
    ''' Only families with no parent are listed, so this combo holds top-level families only.
    ''' </summary>
    Private Sub SelectComboEditionFamille()
        Dim DsCombo As DataSet = New DataSet
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        Dim sSql As String = "SELECT Famille_Id, Famille_Lib, Famille_Famille_Id"
        sSql &= " FROM CFT_Famille "
        sSql &= " WHERE Famille_Famille_Id IS Null "
        sSql &= " ORDER BY Famille_Lib "

        VELRELIA.Global.Controls.RempliCombo(sSql, cboEditionFamille)
        ModifComboFamille(cboEditionFamille)
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Fleche)
    End Sub

    ''' <summary>
    ''' Lists the children of the selected family. With no family selected it asks for parent -1
    ''' rather than removing the WHERE clause, so the combo is not filled with every family.
    ''' </summary>
    Private Sub SelectComboEditionSousFamille()
        Dim DsCombo As DataSet = New DataSet
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        Dim sSql As String = "SELECT Famille_Id, Famille_Lib, Famille_Famille_Id "
        sSql &= " FROM CFT_Famille "

        If cboEditionFamille.Text = "" Then
            sSql &= " WHERE Famille_Famille_Id = " & CInt(-1)
        Else
            sSql &= " WHERE Famille_Famille_Id = " & cboEditionFamille.Value & " "
            sSql &= " ORDER BY Famille_Lib "
        End If

        VELRELIA.Global.Controls.RempliCombo(sSql, cboEditionSousFamille)
        ModifComboFamille(cboEditionSousFamille)
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Fleche)
    End Sub

    ''' <summary>
    ''' Requires cbo.DataSource to be the DataTable set by RempliCombo, since the cast fails
    ''' otherwise. It appends a blank row with a null id so the user can clear the choice, which the
    ''' select routines read as empty Text. It also widens the label column to match the combo.
    ''' </summary>
    Private Sub ModifComboFamille(ByVal cbo As Infragistics.Win.UltraWinGrid.UltraCombo)
        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = cbo.DisplayLayout.Bands(0)

        band.Columns("Famille_Id").Hidden = True
        band.Columns("Famille_Famille_Id").Hidden = True

        Dim TableFamille As DataTable = CType(cbo.DataSource, DataTable)
        Dim RowEnDPlus As DataRow = TableFamille.NewRow
        RowEnDPlus("Famille_Id") = DBNull.Value
        RowEnDPlus("Famille_Lib") = ""
        TableFamille.Rows.Add(RowEnDPlus)

        cbo.ValueMember = "Famille_Id"
        cbo.DisplayMember = "Famille_Lib"

        band.Columns("Famille_Lib").Width = cbo.Width

        band.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
    End Sub
#End Region

End Class
