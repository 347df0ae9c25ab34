' Lets the user pick a cafeteria report and a date period, then builds SQL queries, fills a
' Hashtable of ticket fields and sends it through Trans.ImprimerTicketCafet to the printer of the
' card registered for BorneCafet.Lecteur1. Show sizes and reveals the form, resets the usage
' checkboxes and loads the service/user grid through SelectListeService, and any change of
' tsPeriode reloads that grid. cmdImprimer_Click dispatches on the value of optEdition to one
' Imprime method. Most of those methods read the checked grid rows with GetSelection and share the
' WHERE body built by RequeteWherePassage, so the grid, tsPeriode and EditionUsage are the state
' they all depend on. GetNumReleve advances a stored receipt counter each time a ticket asks for
' it.
Imports VELRELIA.Affichage
Imports VELRELIA.Conversion
Imports VELRELIA.DataClass
Imports VELRELIA.DriverPIC
Imports VELRELIA.Environnement
Imports VELRELIA.Global

''' <summary>
''' The form hides itself rather than closing, so the host can keep the same instance and call Show
''' again.
''' </summary>
Public Class TS_Edition

    ''' <summary>
    ''' Raised after the form has hidden itself, so the listener can restore its own display;
    ''' nothing is disposed here.
    ''' </summary>
    Event Close()

    Private Sub cmdFermer_Click(sender As Object, e As EventArgs) Handles cmdFermer.Click
        ' Hiding before raising Close means any handler already sees the form as invisible.
        Me.Hide()
        RaiseEvent Close()
    End Sub

    Private Sub cmdImprimer_Click(sender As Object, e As EventArgs) Handles cmdImprimer.Click
        ' Without a selected option there is nothing to print.
        If Me.optEdition.Value Is Nothing Then Exit Sub
        ' Both sides are lower-cased, so the match against the option values ignores case; a value
        ' that matches no Case falls through and prints nothing.
        Select Case Me.optEdition.Value.ToString.ToLower
            Case "Synthese".ToLower
                ImprimeSynthese()
            Case "RecapPassage".ToLower
                ImprimeRecapPassage()
            Case "CoutRevient".ToLower
                ImprimeCoutRevient()
            Case "ListArticle".ToLower
                ImprimeListeArticle()
            Case "SyntheseEncaiss".ToLower
                ImprimeSyntheseEncaiss()
            Case "Precommande".ToLower
                ImprimePrecommande()
            Case "SynthesePrecommande".ToLower
                ' The list of tills is asked from the REST service; a null reply prints nothing.
                Dim listCaissePrecmd As LitJson.JsonData = TeamBoxClientWS.RestCall("/cafeteria/caisses")
                If Not listCaissePrecmd Is Nothing Then
                    ' With one till only that till's ticket is printed. With several, one ticket
                    ' per till is printed, followed by a global ticket with no till filter.
                    ' Example: tills 1 and 2 give three tickets. An empty list prints nothing.
                    If listCaissePrecmd.Count = 1 Then
                        ' The JSON caisseNum is converted to Integer and widened to the Integer?
                        ' parameter of the overload.
                        ImprimeSynthesePrecommande(CType(listCaissePrecmd(0)("caisseNum"), Integer))
                    ElseIf listCaissePrecmd.Count > 1 Then
                        For i As Integer = 0 To listCaissePrecmd.Count - 1
                            ImprimeSynthesePrecommande(CType(listCaissePrecmd(i)("caisseNum"), Integer))
                        Next
                        ' The parameterless overload passes Nothing, which drops the till filter
                        ' and marks the ticket as global.
                        ImprimeSynthesePrecommande()
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Keeps the filter panels in line with the chosen report. Example: ListArticle hides the
    ''' period, the grid and the meal group; SyntheseEncaiss shows only the period; every other
    ''' value shows all three.
    ''' </summary>
    Private Sub optEdition_ValueChanged(sender As Object, e As EventArgs) Handles optEdition.ValueChanged
        Me.grpPeriode.Visible = Not (Me.optEdition.Value.ToString.ToLower.Equals("ListArticle".ToLower))
        ' Grid visibility matters beyond display: GetSelection reads rows only while the grid is
        ' visible, and neither of the two reports that hide it calls GetSelection.
        Me.grdService.Visible = Me.grpPeriode.Visible AndAlso Not (Me.optEdition.Value.ToString.ToLower.Equals("SyntheseEncaiss".ToLower))
        Me.grpRepasEdition.Visible = Me.grpPeriode.Visible AndAlso Not (Me.optEdition.Value.ToString.ToLower.Equals("SyntheseEncaiss".ToLower))
    End Sub

    Private Sub tsPeriode_ValueChanged() Handles tsPeriode.ValueChanged
        ' Any period change reloads the grid so its rows match the new date range, which also
        ' checks every row again.
        SelectListeService()
    End Sub

    ''' <summary>
    ''' Keeps the grid sorted on both service and user: when the user sorts on one of them alone,
    ''' the other is added as second key with the same direction. Example: sorting Journal_User
    ''' descending adds JournalResto_Cft_Service descending as second key.
    ''' </summary>
    Private Sub grdService_AfterSortChange(sender As Object, e As Infragistics.Win.UltraWinGrid.BandEventArgs) Handles grdService.AfterSortChange
        ' Acting only when exactly one column is sorted stops a second key from being added again
        ' once two keys exist.
        If grdService.Bands(0).SortedColumns.Count = 1 Then
            If grdService.Bands(0).SortedColumns.Exists("JournalResto_Cft_Service") Then
                grdService.Bands(0).SortedColumns.Add("Journal_User", grdService.Bands(0).SortedColumns("JournalResto_Cft_Service").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending)
            ElseIf grdService.Bands(0).SortedColumns.Exists("Journal_User") Then
                grdService.Bands(0).SortedColumns.Add("JournalResto_Cft_Service", grdService.Bands(0).SortedColumns("Journal_User").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads one grid row per pair of service and cashier user among the cafeteria passages of this
    ''' till in the period, limited to the authorised establishments. A text column sums up how many
    ''' passages each meal type had for that pair.
    ''' </summary>
    Private Sub SelectListeService()
        ' Wait cursor during the query; it is set back to normal at the end of this method.
        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Attente)
        Dim Sql As String
        ' Service duplicates JournalResto_Cft_Service under another alias, and ModifGridService
        ' hides it.
        Sql = "SELECT  JournalResto_Cft_Service As Service, JournalResto_Cft_Service, Journal_User, "
        Sql = Sql & " RTRIM("

        ' For each usage the inner CASE counts the group's rows with that Journal_Usage. When the
        ' count is positive, the rmUsage label is appended, followed by ' (n), '. The label goes
        ' through Convert.ToTxtBDD so it is embedded as SQL text. Example: 3 breakfasts and 2
        ' lunches give 'label1 (3), label2 (2), ' before trimming.
        Sql = Sql & " CASE (SUM(CASE Journal_Usage WHEN " & Usage.Petit_Dejeuner & " THEN 1 ELSE 0 END) > 0) WHEN True THEN " & Convert.ToTxtBDD(modFonctions.rmUsage.GetString(Usage.Petit_Dejeuner)) & " || ' (' || SUM(CASE Journal_Usage WHEN " & Usage.Petit_Dejeuner & " THEN 1 ELSE 0 END) || '), ' else '' END || "
        Sql = Sql & " CASE (SUM(CASE Journal_Usage WHEN " & Usage.Collation & " THEN 1 ELSE 0 END) > 0) WHEN True THEN " & Convert.ToTxtBDD(modFonctions.rmUsage.GetString(Usage.Collation)) & " || ' (' || SUM(CASE Journal_Usage WHEN " & Usage.Collation & " THEN 1 ELSE 0 END) || '), ' else '' END || "
        Sql = Sql & " CASE (SUM(CASE Journal_Usage WHEN " & Usage.Dejeuner & " THEN 1 ELSE 0 END) > 0) WHEN True THEN " & Convert.ToTxtBDD(modFonctions.rmUsage.GetString(Usage.Dejeuner)) & " || ' (' || SUM(CASE Journal_Usage WHEN " & Usage.Dejeuner & " THEN 1 ELSE 0 END) || '), ' else '' END || "
        Sql = Sql & " CASE (SUM(CASE Journal_Usage WHEN " & Usage.Gouter & " THEN 1 ELSE 0 END) > 0) WHEN True THEN " & Convert.ToTxtBDD(modFonctions.rmUsage.GetString(Usage.Gouter)) & " || ' (' || SUM(CASE Journal_Usage WHEN " & Usage.Gouter & " THEN 1 ELSE 0 END) || '), ' else '' END || "
        Sql = Sql & " CASE (SUM(CASE Journal_Usage WHEN " & Usage.Diner & " THEN 1 ELSE 0 END) > 0) WHEN True THEN " & Convert.ToTxtBDD(modFonctions.rmUsage.GetString(Usage.Diner)) & " || ' (' || SUM(CASE Journal_Usage WHEN " & Usage.Diner & " THEN 1 ELSE 0 END) || '), ' else '' END || "
        ' The last CASE has no trailing concatenation operator because the RTRIM call closes right
        ' after it.
        Sql = Sql & " CASE (SUM(CASE Journal_Usage WHEN " & Usage.Extra & " THEN 1 ELSE 0 END) > 0) WHEN True THEN " & Convert.ToTxtBDD(modFonctions.rmUsage.GetString(Usage.Extra)) & " || ' (' || SUM(CASE Journal_Usage WHEN " & Usage.Extra & " THEN 1 ELSE 0 END) || '), ' else '' END "

        ' RTRIM with ', ' as its set of characters strips the trailing comma and spaces left by
        ' the last non-empty usage. If no usage matched, the result is an empty string.
        Sql = Sql & " , ', ') AS NbPassages "
        Sql = Sql & " FROM TSC_JournalResto "
        ' The inner join keeps only journal rows that have a resto detail row. The left joins
        ' allow passages made either by a host or by a Jet.
        Sql = Sql & "	INNER JOIN TSC_Journal ON TSC_JournalResto.Journal_Id = TSC_Journal.Journal_Id"
        Sql = Sql & "	LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id"
        Sql = Sql & "	LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id"
        Sql = Sql & "	LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id"

        ' The day range is half-open: from midnight of DateDebut up to, but not including,
        ' midnight after DateFin, so the whole last day is included. Example: a period ending on
        ' day F gives the bound < F+1.
        Sql = Sql & " WHERE Journal_Date_Heure_Action >= " & VELRELIA.Conversion.Convert.ToDateBDD(Me.tsPeriode.DateDebut.ToShortDateString)
        Sql = Sql & "	AND Journal_Date_Heure_Action < " & VELRELIA.Conversion.Convert.ToDateBDD(Me.tsPeriode.DateFin.AddDays(1).ToShortDateString)
        ' Only passages recorded on this till number are listed.
        Sql = Sql & "	AND JournalResto_Borne = " & BorneCafet.Numero
        ' Only journal rows whose act is cafeteria are kept.
        Sql = Sql & "	AND Journal_Acte = " & Acte.Cafeteria
        ' A row passes when either the host's or the Jet distribution's establishment is in the
        ' authorised list. A row with neither linked gives two null comparisons and is excluded.
        Sql = Sql & " AND (TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        Sql = Sql & "      OR TSF_JetDistrib.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        Sql = Sql & "     ) "
        ' Grouping on service and user gives the one row per pair that GetSelection later turns
        ' into filter lists.
        Sql = Sql & " GROUP BY JournalResto_Cft_Service, Journal_User"
        ' The result is loaded into the grid. ModifGridService has to run afterwards because its
        ' column keys only exist once this query has loaded them.
        Me.grdService.Charger(Sql, Me.Name, modFonctions.rmLibelle)

        ModifGridService()
        ' Every row starts checked, so by default the reports include every service and user of
        ' the period.
        Me.grdService.CheckAll(True)

        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Sets fixed fonts, widths and an initial sort on band 0. The column keys must match the
    ''' aliases in the SELECT of SelectListeService, so renaming either side breaks the lookup.
    ''' </summary>
    Private Sub ModifGridService()
        With Me.grdService.Bands(0)
            .Columns("Service").Hidden = True
            .Override.RowAppearance.FontData.Name = "Verdana"
            .Override.RowAppearance.FontData.SizeInPoints = 10
            Me.grdService.HeaderFontData.Name = "Verdana"
            Me.grdService.HeaderFontData.SizeInPoints = 14
            .Columns("JournalResto_Cft_Service").Width = 110
            .Columns("Journal_User").Width = 170
            .Columns("NbPassages").Width = 350
            .Columns("JournalResto_Cft_Service").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
            ' The default sort, service then user ascending, is set only when the service column
            ' is not sorted yet, so a sort the user chose survives a reload. ImprimeRecapPassage
            ' reads the first sort key to choose its grouping.
            If Not .SortedColumns.Exists("JournalResto_Cft_Service") Then
                .SortedColumns.Add("JournalResto_Cft_Service", False)
                .SortedColumns.Add("Journal_User", False)
            End If
        End With
    End Sub

    Private Function GetEtabInfos() As String
        ' Always asks for establishment id 1; the overload falls back to the first authorised
        ' establishment when that id is not authorised.
        Return GetEtabInfos(1)
    End Function

    ''' <summary>
    ''' Builds the multi-line ticket header: the name, the address lines that are filled in, then
    ''' postal code and city. When the query fails it shows the database message and returns an
    ''' empty string.
    ''' </summary>
    Private Function GetEtabInfos(Etab_Id As Integer) As String
        Dim Sql, ListEtab As String
        Dim DSEtab As New DataSet

        ' The authorised list is a comma-separated string of ids that is also used as an SQL IN
        ' list elsewhere.
        ListEtab = Autorisation.GetListEtab
        'Récupération des infos du restaurant
        Sql = "SELECT *"
        Sql = Sql & " FROM TSF_Etab "
        Sql = Sql & "	INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id"
        ' When the requested id is not authorised, the first entry of the authorised list is used
        ' instead. Example: requesting 1 with the list '4,7' queries establishment 4.
        If Autorisation.IsEtabAutorised(Etab_Id) Then
            Sql = Sql & " WHERE TSF_Etab.Etab_Id = " & Etab_Id
        Else
            Sql = Sql & " WHERE TSF_Etab.Etab_Id = " & ListEtab.Split(","c)(0)
        End If
        ' BDD.ExecuteSelect returns False on failure, and BDD.ErrorMessage then holds the text
        ' that is shown.
        If Not BDD.ExecuteSelect(Sql, "Etab", DSEtab) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return String.Empty
        End If

        ' Only row 0 is read, so at least one matching establishment row is needed.
        Dim strEtabInfos As String = DSEtab.Tables("Etab").Rows(0).Item("Etab_Nom").ToString & vbNewLine
        ' Address lines are added only when they are neither DBNull nor empty, which avoids blank
        ' lines on the ticket.
        If Not IsDBNull(DSEtab.Tables("Etab").Rows(0).Item("EtabInfos_Adr1")) AndAlso Not DSEtab.Tables("Etab").Rows(0).Item("EtabInfos_Adr1").ToString.Equals(String.Empty) Then strEtabInfos = strEtabInfos & DSEtab.Tables("Etab").Rows(0).Item("EtabInfos_Adr1").ToString & vbNewLine
        If Not IsDBNull(DSEtab.Tables("Etab").Rows(0).Item("EtabInfos_Adr2")) AndAlso Not DSEtab.Tables("Etab").Rows(0).Item("EtabInfos_Adr2").ToString.Equals(String.Empty) Then strEtabInfos = strEtabInfos & DSEtab.Tables("Etab").Rows(0).Item("EtabInfos_Adr2").ToString & vbNewLine
        ' Postal code and city share the last line, with no trailing line break.
        strEtabInfos = strEtabInfos & DSEtab.Tables("Etab").Rows(0).Item("EtabInfos_Cp").ToString & " " & DSEtab.Tables("Etab").Rows(0).Item("EtabInfos_Ville").ToString
        Return strEtabInfos
    End Function

    ''' <summary>
    ''' Prints the sales synthesis. Two tables, Article with totals per article and Tarif with
    ''' counts per article, amount and tariff, are loaded into one DataSet, and the whole DataSet
    ''' goes on the ticket as ArticleCafet.
    ''' </summary>
    Private Sub ImprimeSynthese()
        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Attente)
        Dim Sql As String
        Dim DSTicket As New DataSet
        Dim hsValeurs As New Hashtable
        Dim TicketPeriode As String

        '.  Récupération des infos articles
        Dim ListUsers As String = ""
        Dim ListServices As String = ""
        Dim AddServiceNull As Boolean = False

        ' Fills the three ByRef values from the checked grid rows. If no user is checked, nothing
        ' is printed and no query runs.
        GetSelection(ListUsers, ListServices, AddServiceNull)

        If Not ListUsers.Equals(String.Empty) Then
            '.  Récupération des infos Articles
            Sql = "SELECT Article_Id, COUNT(Nb_Article) As Nb_Article, Article_Lib,  "
            Sql = Sql & " SUM(Montant) AS Montant, Tva_Taux, isFormule, inFormule"
            Sql = Sql & " FROM ("
            ' Journal rows with no consumption get the label '-Sans Article (Manuel)-' and use the
            ' journal debit as amount; a missing VAT rate becomes 0.
            Sql = Sql & "SELECT conso.Article_Id, COUNT(TSC_Journal.Journal_Id) As Nb_Article, COALESCE(conso.Conso_Article,'-Sans Article (Manuel)-') As Article_Lib, "
            Sql = Sql & " SUM(COALESCE(conso.Conso_Mnt,Journal_Mnt_Debit)) As Montant, COALESCE(conso.Tva_Taux,0) As Tva_Taux, "
            ' isFormule is true when the consumed article is itself a formula. inFormule is true
            ' when the parent consumption, reached through Conso_conso_id, is a formula, meaning
            ' the article was sold as part of one.
            Sql = Sql & " CASE"
            Sql = Sql & " WHEN CFT_Formule.Formule_Id IS NOT NULL THEN True"
            Sql = Sql & " ELSE False"
            Sql = Sql & " END AS isFormule,"
            Sql = Sql & " CASE "
            Sql = Sql & " WHEN formuleParent.Formule_Id IS NOT NULL THEN True"
            Sql = Sql & " ELSE False"
            Sql = Sql & " END AS inFormule"
            Sql = Sql & " FROM TSC_Journal "
            Sql = Sql & "	LEFT JOIN CFT_Conso conso ON TSC_Journal.Journal_Id = conso.Journal_Id "
            Sql = Sql & "	LEFT JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
            Sql = Sql & "	LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id"
            Sql = Sql & "	LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id"
            Sql = Sql & "	LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id"
            Sql = Sql & "	LEFT JOIN CFT_Formule ON CFT_Formule.Article_Id = conso.Article_Id"
            Sql = Sql & "	LEFT JOIN CFT_Conso consoParentFormule ON consoParentFormule.Conso_Id = conso.Conso_conso_id"
            Sql = Sql & "	LEFT JOIN CFT_Formule formuleParent ON formuleParent.Article_Id = consoParentFormule.Article_Id"
            Sql = Sql & " WHERE " & RequeteWherePassage(ListUsers, ListServices, AddServiceNull)
            Sql = Sql & " GROUP BY conso.Article_Id, conso.Conso_Article, conso.Tva_Taux, conso.Conso_Id, CFT_Formule.Formule_Id, formuleparent.formule_id"
            Sql = Sql & " ) AS tmp GROUP BY Article_Id, Article_Lib, Tva_Taux, isFormule, inFormule"
            ' False sorts before True, so standalone articles come first, then formulas, then
            ' articles sold inside a formula, each group by label.
            Sql = Sql & " ORDER BY inFormule, isFormule, Article_Lib"
            ' Any query failure shows the database message and leaves without printing.
            If Not BDD.ExecuteSelect(Sql, "Article", DSTicket) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            '. Récupération des infos Tarif
            Sql = " SELECT Article_Id, COUNT(TSC_Journal.Journal_Id) as Nb_Article, COALESCE(Conso_Article,'-Sans Article (Manuel)-') As Article_Lib, "
            Sql = Sql & " COALESCE(Conso_Mnt, Journal_Mnt_Debit) As Montant, Journal_Num_Tarif"
            Sql = Sql & " FROM TSC_Journal "
            Sql = Sql & "	LEFT JOIN CFT_Conso conso ON TSC_Journal.Journal_Id = conso.Journal_Id "
            Sql = Sql & "	LEFT JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
            Sql = Sql & "	LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id"
            Sql = Sql & "	LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id"
            Sql = Sql & "	LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id"
            Sql = Sql & " WHERE " & RequeteWherePassage(ListUsers, ListServices, AddServiceNull)
            Sql = Sql & " GROUP BY Article_Id, Conso_Article, Coalesce(Conso_Mnt,Journal_Mnt_Debit), Journal_Num_Tarif "
            Sql = Sql & " ORDER BY Conso_Article, Journal_Num_Tarif"
            If Not BDD.ExecuteSelect(Sql, "Tarif", DSTicket) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            '.  Période
            If Me.tsPeriode.DateDebut.Equals(Me.tsPeriode.DateFin) Then
                TicketPeriode = "Du " & tsPeriode.DateDebut.ToString("ddd dd/MM/yy")
            ElseIf (tsPeriode.DateDebut.Month = tsPeriode.DateFin.Month) AndAlso tsPeriode.DateDebut.Year = tsPeriode.DateFin.Year Then
                TicketPeriode = "Du "
                TicketPeriode = TicketPeriode & tsPeriode.DateDebut.ToString("dd")
                TicketPeriode = TicketPeriode & " au " & tsPeriode.DateFin.ToString("dd")
                TicketPeriode = TicketPeriode & " " & tsPeriode.DateFin.ToString("MMMM yyyy")
            Else
                TicketPeriode = "Du " & tsPeriode.DateDebut.ToString("ddd dd/MM/yy")
                TicketPeriode = TicketPeriode & " au " & tsPeriode.DateFin.ToString("ddd dd/MM/yy")
            End If

            'Récupération des infos Config
            Dim ConfigCafetInfos As CFT_Config = ListConfigCafet(1)

            ' Hashtable.Add throws on a duplicate key, so each ticket field can be added only
            ' once.
            hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.Etablissement, GetEtabInfos())
            hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.Date, TicketPeriode)
            hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.Usage, Me.EditionUsage.ValeurToText)
            hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.ArticleCafet, DSTicket)
            hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.BornePassage, BorneCafet.Numero.ToString)
            hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.Monnaie, Convert.GetLibMonnaie(Environnement.GetCurrencySymbol()))
            ' GetNumReleve runs while the fields are built, so the counter has already advanced by
            ' the time the ticket is sent.
            hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.NumeroReleve, GetNumReleve)
            hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.ImprimeTva, ConfigCafetInfos.Config_ImprimeTva)
            'Edition 1 : Synthèse
            Trans.ImprimerTicketCafet(CType(Trans.CartesPIC(BorneCafet.Lecteur1), CartePIC).Imprimante, hsValeurs, frmTransPIC.TypeTicketCafet.Synthese)
        End If

        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Prints the cash collections of the period: one row per distinct action timestamp with its
    ''' summed debit, for the restaurant application and the authorised establishments. It uses
    ''' neither the grid nor RequeteWherePassage, but the usage text is still printed on the ticket.
    ''' </summary>
    Private Sub ImprimeSyntheseEncaiss()
        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Attente)
        Dim Sql As String
        Dim DSTicket As New DataSet
        Dim hsValeurs As New Hashtable
        Dim TicketPeriode As String

        '.  Récupération des infos Encaissements
        Sql = "SELECT SUM(Journal_Mnt_Debit) AS Mnt, Journal_Date_Heure_Action As DateEncaiss"
        Sql = Sql & " FROM TSC_Journal"
        ' The inner join keeps only journal rows that have collection details.
        Sql = Sql & "   INNER JOIN TSC_JournalEncaiss ON TSC_Journal.Journal_Id = TSC_JournalEncaiss.Journal_Id"
        Sql = Sql & "   LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id"
        Sql = Sql & " WHERE "
        'Période et heure de départ sur toutes les périodes
        Sql = Sql & " TSC_Journal.Journal_Date_Heure_Action >= " & Convert.ToDateBDD(Me.tsPeriode.DateDebut.ToShortDateString)
        Sql = Sql & " AND TSC_Journal.Journal_Date_Heure_Action < " & Convert.ToDateBDD(Me.tsPeriode.DateFin.AddDays(1).ToShortDateString)
        Sql = Sql & " AND Appli_Id = " & VELRELIA.Global.Appli.Resto
        Sql = Sql & " AND Journal_Acte = " & Acte.Encaissement
        ' Unlike the passage reports, only the host's establishment counts here; a row without a
        ' host fails this test.
        Sql = Sql & " AND TSF_Hote.Etab_Id IN (" & VELRELIA.Global.Autorisation.GetListEtab & ") "
        ' Rows that share exactly the same timestamp are merged into one amount.
        Sql = Sql & " GROUP BY Journal_Date_Heure_Action"
        Sql = Sql & " ORDER BY Journal_Date_Heure_Action"

        If Not BDD.ExecuteSelect(Sql, "Article", DSTicket) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        '.  Période
        If Me.tsPeriode.DateDebut.Equals(Me.tsPeriode.DateFin) Then
            TicketPeriode = "Du " & tsPeriode.DateDebut.ToString("ddd dd/MM/yy")
        ElseIf (tsPeriode.DateDebut.Month = tsPeriode.DateFin.Month) AndAlso tsPeriode.DateDebut.Year = tsPeriode.DateFin.Year Then
            TicketPeriode = "Du "
            TicketPeriode = TicketPeriode & tsPeriode.DateDebut.ToString("dd")
            TicketPeriode = TicketPeriode & " au " & tsPeriode.DateFin.ToString("dd")
            TicketPeriode = TicketPeriode & " " & tsPeriode.DateFin.ToString("MMMM yyyy")
        Else
            TicketPeriode = "Du " & tsPeriode.DateDebut.ToString("ddd dd/MM/yy")
            TicketPeriode = TicketPeriode & " au " & tsPeriode.DateFin.ToString("ddd dd/MM/yy")
        End If

        'Récupération des infos Config
        Dim ConfigCafetInfos As CFT_Config = ListConfigCafet(1)

        hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.Etablissement, GetEtabInfos())
        hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.Date, TicketPeriode)
        hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.Usage, Me.EditionUsage.ValeurToText)
        hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.ArticleCafet, DSTicket)
        hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.BornePassage, BorneCafet.Numero.ToString)
        hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.Monnaie, Convert.GetLibMonnaie(Environnement.GetCurrencySymbol()))
        hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.NumeroReleve, GetNumReleve)
        hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.ImprimeTva, ConfigCafetInfos.Config_ImprimeTva)

        'Edition 6 : Synthèse des encaissements
        Trans.ImprimerTicketCafet(CType(Trans.CartesPIC(BorneCafet.Lecteur1), CartePIC).Imprimante, hsValeurs, frmTransPIC.TypeTicketCafet.SyntheseEncaiss)
        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Prints a recap of passages grouped either by service or by cashier user, depending on the
    ''' grid's first sort key. It loads Service and User lists, then Tarif and Elecom counts on the
    ''' chosen axis, and hands the whole DataSet to the ticket under a key that names that axis.
    ''' </summary>
    Private Sub ImprimeRecapPassage()
        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Attente)
        Dim Sql As String
        Dim DSTicket As New DataSet
        Dim hsValeurs As New Hashtable
        Dim ListUser As String = ""
        Dim ListService As String = ""
        Dim AddServiceNull As Boolean = False
        Dim ModeTri As Boolean

        ' The TypeHote set gives the label used when a group counts at most one passage, and the
        ' TypeHotes set gives the label used above one.
        Dim rmLibHote As New Resources.ResourceManager("VELRELIA.Ressources.TypeHote", GetType(VELRELIA.Ressources.Ressources).Assembly)
        Dim rmLibHotes As New Resources.ResourceManager("VELRELIA.Ressources.TypeHotes", GetType(VELRELIA.Ressources.Ressources).Assembly)

        GetSelection(ListUser, ListService, AddServiceNull)

        If Not ListUser.Equals(String.Empty) Then
            ' ModeTri is true only when the first sort key is the service column. When user comes
            ' first, or nothing is sorted, grouping is by user.
            ModeTri = grdService.Bands(0).SortedColumns.Count > 0 AndAlso grdService.Bands(0).SortedColumns(0).Key.ToLower = "JournalResto_Cft_Service".ToLower
            '.  Récupération des infos services
            Sql = "SELECT JournalResto_Cft_Service"
            Sql = Sql & " FROM TSC_Journal "
            Sql = Sql & "	LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
            Sql = Sql & "	LEFT JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
            Sql = Sql & "	LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id"
            Sql = Sql & "	LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id"
            Sql = Sql & " WHERE " & RequeteWherePassage(ListUser, ListService, AddServiceNull)
            Sql = Sql & " GROUP BY JournalResto_Cft_Service"
            Sql = Sql & " ORDER BY JournalResto_Cft_Service"

            If Not BDD.ExecuteSelect(Sql, "Service", DSTicket) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            '.  Récupération des infos Users
            Sql = "SELECT Journal_User"
            Sql = Sql & " FROM TSC_Journal "
            Sql = Sql & "	LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
            Sql = Sql & "	LEFT JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
            Sql = Sql & "	LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id"
            Sql = Sql & "	LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id"
            Sql = Sql & " WHERE " & RequeteWherePassage(ListUser, ListService, AddServiceNull)
            Sql = Sql & " GROUP BY Journal_User"
            Sql = Sql & " ORDER BY Journal_User"
            If Not BDD.ExecuteSelect(Sql, "User", DSTicket) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            '. Récupération des infos Tarif
            If ModeTri Then
                ' Passage counts per tariff number and per service.
                Sql = "SELECT Count(TSC_Journal.Journal_Id) As Nb_Tarif, Journal_Num_Tarif, JournalResto_Cft_Service"
                Sql = Sql & " FROM TSC_Journal "
                Sql = Sql & "	LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
                Sql = Sql & "	LEFT JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
                Sql = Sql & "	LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id"
                Sql = Sql & "	LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id"
                Sql = Sql & " WHERE " & RequeteWherePassage(ListUser, ListService, AddServiceNull)
                Sql = Sql & " GROUP BY Journal_Num_Tarif, JournalResto_Cft_Service "
                If Not BDD.ExecuteSelect(Sql, "Tarif", DSTicket) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                '.  Récupération des Elecom
                Sql = "SELECT Count(TSC_Journal.Journal_Id) As Nb_Elecom, JournalResto_Cft_Service,"
                Sql = Sql & " CASE  "
                Sql = Sql & "   WHEN TSF_Hote.Hote_EleCom = " & TypeHote.Eleve & " AND Count(TSC_Journal.Journal_Id) <= 1 THEN '" & rmLibHote.GetString(TypeHote.Eleve) & "' "
                Sql = Sql & "	WHEN TSF_Hote.Hote_EleCom = " & TypeHote.Commensal & " AND Count(TSC_Journal.Journal_Id) <= 1 THEN '" & rmLibHote.GetString(TypeHote.Commensal) & "' "
                Sql = Sql & "	WHEN TSF_Hote.Hote_EleCom = " & TypeHote.Stagiaire & " AND Count(TSC_Journal.Journal_Id) <= 1 THEN '" & rmLibHote.GetString(TypeHote.Stagiaire) & "' "
                ' The WHEN branches are tested in order, so a host type match wins over the Jet
                ' test for the same row.
                Sql = Sql & "	WHEN TSC_Journal.Jet_Id Is Not Null AND Count(TSC_Journal.Journal_Id) <= 1 THEN '" & rmLibHote.GetString(TypeHote.Jetable) & "' "
                Sql = Sql & "	WHEN TSF_Hote.Hote_EleCom = " & TypeHote.Eleve & " AND Count(TSC_Journal.Journal_Id) > 1 THEN '" & rmLibHotes.GetString(TypeHote.Eleve) & "' "
                Sql = Sql & "	WHEN TSF_Hote.Hote_EleCom = " & TypeHote.Commensal & " AND Count(TSC_Journal.Journal_Id) > 1 THEN '" & rmLibHotes.GetString(TypeHote.Commensal) & "' "
                Sql = Sql & "	WHEN TSF_Hote.Hote_EleCom = " & TypeHote.Stagiaire & " AND Count(TSC_Journal.Journal_Id) > 1 THEN '" & rmLibHotes.GetString(TypeHote.Stagiaire) & "' "
                Sql = Sql & "	WHEN TSC_Journal.Jet_Id Is Not Null AND Count(TSC_Journal.Journal_Id) > 1 THEN '" & rmLibHotes.GetString(TypeHote.Jetable) & "' "
                Sql = Sql & " END AS Hote_EleCom"
                Sql = Sql & " FROM TSC_Journal "
                Sql = Sql & "	LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
                ' The inner join here has the same effect as the left join in the user branch,
                ' since the WHERE already requires JournalResto_Borne, which is null for rows
                ' without a resto record.
                Sql = Sql & "	INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
                Sql = Sql & "	LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id"
                Sql = Sql & "	LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id"
                Sql = Sql & " WHERE " & RequeteWherePassage(ListUser, ListService, AddServiceNull)
                ' Grouping also on Jet_Id gives each Jet its own row, while host passages, whose
                ' Jet_Id is null, group by host type.
                Sql = Sql & " GROUP BY Hote_EleCom, JournalResto_Cft_Service, TSC_Journal.Jet_Id "
                If Not BDD.ExecuteSelect(Sql, "Elecom", DSTicket) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

            Else
                '. Récupération des infos Tarif
                Sql = "SELECT Count(TSC_Journal.Journal_Id) As Nb_Tarif, Journal_Num_Tarif, Journal_User"
                Sql = Sql & " FROM TSC_Journal "
                Sql = Sql & "	LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
                Sql = Sql & "	LEFT JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
                Sql = Sql & "	LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id"
                Sql = Sql & "	LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id"
                Sql = Sql & " WHERE " & RequeteWherePassage(ListUser, ListService, AddServiceNull)
                Sql = Sql & " GROUP BY Journal_Num_Tarif, Journal_User "
                If Not BDD.ExecuteSelect(Sql, "Tarif", DSTicket) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                '.  Récupération des Elecom
                Sql = "SELECT Count(TSC_Journal.Journal_Id) As Nb_Elecom, Journal_User,"
                Sql = Sql & " CASE  "
                Sql = Sql & "   WHEN TSF_Hote.Hote_EleCom = " & TypeHote.Eleve & " AND Count(TSC_Journal.Journal_Id) <= 1 THEN '" & rmLibHote.GetString(TypeHote.Eleve) & "' "
                Sql = Sql & "   WHEN TSF_Hote.Hote_EleCom = " & TypeHote.Commensal & " AND Count(TSC_Journal.Journal_Id) <= 1 THEN '" & rmLibHote.GetString(TypeHote.Commensal) & "' "
                Sql = Sql & "	WHEN TSF_Hote.Hote_EleCom = " & TypeHote.Stagiaire & " AND Count(TSC_Journal.Journal_Id) <= 1 THEN '" & rmLibHote.GetString(TypeHote.Stagiaire) & "' "
                Sql = Sql & "	WHEN TSC_Journal.Jet_Id Is Not Null AND Count(TSC_Journal.Journal_Id) <= 1 THEN '" & rmLibHote.GetString(TypeHote.Jetable) & "' "
                Sql = Sql & "	WHEN TSF_Hote.Hote_EleCom = " & TypeHote.Eleve & " AND Count(TSC_Journal.Journal_Id) > 1 THEN '" & rmLibHotes.GetString(TypeHote.Eleve) & "' "
                Sql = Sql & "	WHEN TSF_Hote.Hote_EleCom = " & TypeHote.Commensal & " AND Count(TSC_Journal.Journal_Id) > 1 THEN '" & rmLibHotes.GetString(TypeHote.Commensal) & "' "
                Sql = Sql & "	WHEN TSF_Hote.Hote_EleCom = " & TypeHote.Stagiaire & " AND Count(TSC_Journal.Journal_Id) > 1 THEN '" & rmLibHotes.GetString(TypeHote.Stagiaire) & "' "
                Sql = Sql & "	WHEN TSC_Journal.Jet_Id Is Not Null AND Count(TSC_Journal.Journal_Id) > 1 THEN '" & rmLibHotes.GetString(TypeHote.Jetable) & "' "
                Sql = Sql & " END AS Hote_EleCom"
                Sql = Sql & " FROM TSC_Journal "
                Sql = Sql & "	LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
                Sql = Sql & "	LEFT JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
                Sql = Sql & "	LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id"
                Sql = Sql & "	LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id"
                Sql = Sql & " WHERE " & RequeteWherePassage(ListUser, ListService, AddServiceNull)
                Sql = Sql & " GROUP BY Hote_EleCom, Journal_User, TSC_Journal.Jet_Id "
                If Not BDD.ExecuteSelect(Sql, "Elecom", DSTicket) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If
            ' The key under which the DataSet is stored tells the ticket which grouping was used.
            If ModeTri Then
                hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.PassagesCafetParService, DSTicket)
            Else
                hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.PassagesCafetParUser, DSTicket)
            End If

            '.  Période
            Dim TicketPeriode As String
            If Me.tsPeriode.DateDebut.Equals(Me.tsPeriode.DateFin) Then
                TicketPeriode = "Du " & tsPeriode.DateDebut.ToString("ddd dd/MM/yy")
            ElseIf (tsPeriode.DateDebut.Month = tsPeriode.DateFin.Month) AndAlso tsPeriode.DateDebut.Year = tsPeriode.DateFin.Year Then
                TicketPeriode = "Du "
                TicketPeriode = TicketPeriode & tsPeriode.DateDebut.ToString("dd")
                TicketPeriode = TicketPeriode & " au " & tsPeriode.DateFin.ToString("dd")
                TicketPeriode = TicketPeriode & " " & tsPeriode.DateFin.ToString("MMMM yyyy")
            Else
                TicketPeriode = "Du " & tsPeriode.DateDebut.ToString("ddd dd/MM/yy")
                TicketPeriode = TicketPeriode & " au " & tsPeriode.DateFin.ToString("ddd dd/MM/yy")
            End If

            ' This ticket gets no currency or VAT field, unlike the syntheses.
            hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.Date, TicketPeriode)

            hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.Usage, Me.EditionUsage.ValeurToText)
            hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.Etablissement, GetEtabInfos())
            hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.BornePassage, BorneCafet.Numero.ToString)
            hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.NumeroReleve, GetNumReleve)

            'Edition 4 : Récapitulatif des passages
            Trans.ImprimerTicketCafet(CType(Trans.CartesPIC(BorneCafet.Lecteur1), CartePIC).Imprimante, hsValeurs, frmTransPIC.TypeTicketCafet.Passage)
        End If
        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Prints the count, sales amount and cost price per article label for the selected users and
    ''' services.
    ''' </summary>
    Private Sub ImprimeCoutRevient()
        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Attente)
        Dim Sql As String
        Dim DSTicket As New DataSet
        Dim hsValeurs As New Hashtable
        Dim ListUser As String = ""
        Dim ListService As String = ""
        Dim AddServiceNull As Boolean = False

        GetSelection(ListUser, ListService, AddServiceNull)

        ' Nothing is printed when no user is checked in the grid.
        If Not ListUser.Equals(String.Empty) Then
            '.  Récupération des infos Articles
            Sql = "SELECT Count(TSC_Journal.Journal_Id) As Nb_Article, Coalesce(Conso_Article,'-Sans Article (Manuel)-') As Article_Lib, Sum(Coalesce(Conso_Mnt, Journal_Mnt_Debit)) As Montant, Sum(Conso_Prix_Revient) As Prix_Revient"
            Sql = Sql & " FROM TSC_Journal "
            Sql = Sql & "	LEFT JOIN CFT_Conso ON TSC_Journal.Journal_Id = CFT_Conso.Journal_Id "
            ' The inner join keeps only journal rows that have a resto record.
            Sql = Sql & "	INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
            Sql = Sql & "	LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id"
            Sql = Sql & "	LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id"
            Sql = Sql & "	LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id"
            Sql = Sql & " WHERE " & RequeteWherePassage(ListUser, ListService, AddServiceNull)
            ' on fait cette dernière ligne pour ne pas prendre en compte les inter-affilié
            Sql = Sql & " AND ((Conso_Mnt IS NOT NULL AND Conso_Mnt > 0) OR (Conso_Mnt IS NULL AND Journal_Mnt_Debit > 0))"
            ' Grouping on the label alone merges articles that share a label, and all rows without
            ' a consumption fall into a single '-Sans Article (Manuel)-' row because their
            ' Conso_Article is null.
            Sql = Sql & " GROUP BY Conso_Article"
            Sql = Sql & " ORDER BY Conso_Article"
            If Not BDD.ExecuteSelect(Sql, "Article", DSTicket) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            '.  Récupération des infos Période
            Dim TicketPeriode As String
            If Me.tsPeriode.DateDebut.Equals(Me.tsPeriode.DateFin) Then
                TicketPeriode = "Du " & tsPeriode.DateDebut.ToString("ddd dd/MM/yy")
            ElseIf (tsPeriode.DateDebut.Month = tsPeriode.DateFin.Month) AndAlso tsPeriode.DateDebut.Year = tsPeriode.DateFin.Year Then
                TicketPeriode = "Du "
                TicketPeriode = TicketPeriode & tsPeriode.DateDebut.ToString("dd")
                TicketPeriode = TicketPeriode & " au " & tsPeriode.DateFin.ToString("dd")
                TicketPeriode = TicketPeriode & " " & tsPeriode.DateFin.ToString("MMMM yyyy")
            Else
                TicketPeriode = "Du " & tsPeriode.DateDebut.ToString("ddd dd/MM/yy")
                TicketPeriode = TicketPeriode & " au " & tsPeriode.DateFin.ToString("ddd dd/MM/yy")
            End If

            '.  Remplissage des Hs
            hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.Etablissement, GetEtabInfos())
            hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.Date, TicketPeriode)
            hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.Usage, Me.EditionUsage.ValeurToText)
            ' Only the first table is passed here, whereas ImprimeSynthese passes the whole
            ' DataSet.
            hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.ArticleCafet, DSTicket.Tables(0))
            hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.BornePassage, BorneCafet.Numero.ToString)
            hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.Monnaie, Convert.GetLibMonnaie(Environnement.GetCurrencySymbol()))
            hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.NumeroReleve, GetNumReleve)
            'Edition 2 : Cout de revient
            Trans.ImprimerTicketCafet(CType(Trans.CartesPIC(BorneCafet.Lecteur1), CartePIC).Imprimante, hsValeurs, frmTransPIC.TypeTicketCafet.CoutRevient)
        End If
        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Prints the article list with prices. If any formula contains a pre-orderable article, the
    ''' list is built from formulas and their components; otherwise it lists the articles placed on
    ''' this till's screens.
    ''' </summary>
    Private Sub ImprimeListeArticle()
        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Attente)
        Dim Sql As String
        Dim DSTicket As New DataSet
        Dim hsValeurs As New Hashtable
        Dim ExistFormulePrecommande As DataSet = New DataSet

        ' This probe only decides which query builds the list; its rows are not printed.
        Sql = "SELECT DISTINCT f.Formule_Id, a.Article_Nom, a.Article_Nb_Points"
        Sql = Sql & " FROM Cft_Formule f"
        Sql = Sql & " INNER JOIN Cft_Article a on a.Article_Id = f.Article_Id"
        Sql = Sql & " INNER JOIN Cft_FormuleArticle fa on fa.Formule_Id = f.Formule_Id"
        Sql = Sql & " INNER JOIN Cft_Article a2 on a2.Article_Id = fa.Article_Id"
        Sql = Sql & " WHERE(a2.Article_precommandable = True)"

        If Not BDD.ExecuteSelect(Sql, "Formule", ExistFormulePrecommande) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' The family shown is the parent family when one exists, else the article's own family.
        ' Articles that are formulas themselves are excluded. A component that is in several
        ' formulas appears once per formula, and an article in no formula appears with a null
        ' Formule_Id.
        If ExistFormulePrecommande.Tables(0).Rows.Count > 0 Then
            Sql = "SELECT fo.Formule_Id, a.Article_Lib,"
            Sql = Sql & " CASE "
            Sql = Sql & "   WHEN f.Famille_Famille_Id IS Null THEN f.Famille_Id"
            Sql = Sql & "   ELSE f.Famille_Famille_Id  "
            Sql = Sql & " END AS Famille_Id, "
            Sql = Sql & " CASE"
            Sql = Sql & "    WHEN f.Famille_Famille_Id IS Null THEN f.Famille_Lib"
            Sql = Sql & "    ELSE (SELECT COALESCE(Famille_Lib, '') FROM CFT_Famille WHERE CFT_Famille.Famille_Id = f.Famille_Famille_Id)"
            Sql = Sql & " END AS Famille_Lib,"
            Sql = Sql & " Article_Clavier, "
            ' The formula's own point value takes precedence over the component's through
            ' COALESCE. The value is divided by 100 and formatted with two decimals, D being the
            ' locale's decimal separator. Example: 350 becomes 3.50 or 3,50 depending on the
            ' locale.
            Sql = Sql & " TO_CHAR(FLOAT4(COALESCE(fo.Article_Nb_Points, a.Article_Nb_Points)) / 100 , '99990D99') As Article_Nb_Points, fo.Formule_Lib  "
            Sql = Sql & " FROM CFT_Article a"
            Sql = Sql & "   LEFT JOIN CFT_FormuleArticle fa ON fa.Article_Id = a.Article_Id "
            Sql = Sql & "   LEFT JOIN CFT_Famille f ON f.Famille_Id = a.Famille_Id "
            Sql = Sql & "   LEFT JOIN ("
            Sql = Sql & "        SELECT Formule_Id, Article_Lib As Formule_Lib, Article_Nb_Points "
            Sql = Sql & "            FROM CFT_Formule "
            Sql = Sql & "        INNER JOIN CFT_Article ON CFT_Formule.Article_Id = CFT_Article.Article_Id) AS fo ON fo.Formule_Id = fa.Formule_Id"
            Sql = Sql & " WHERE a.article_Id NOT IN (SELECT Article_Id FROM CFT_Formule) "
            Sql = Sql & " ORDER BY Formule_Lib, Famille_Lib, a.Article_Lib"
        Else
            ' Without such formulas, only articles placed on a screen of this till are listed,
            ' once per screen that holds them. The null Formule_Id and the empty Formule_Lib give
            ' the same column names as the formula branch.
            Sql = "SELECT null As Formule_Id, Article_Lib, "
            Sql = Sql & " Famille_Lib, CFT_Article.Famille_Id, Article_Clavier, "
            Sql = Sql & " TO_CHAR(FLOAT4(Article_Nb_Points) / 100 , '99990D99') As Article_Nb_Points, '' AS Formule_Lib"
            Sql = Sql & " FROM CFT_Article "
            Sql = Sql & "	INNER JOIN CFT_Famille ON CFT_Article.Famille_Id = CFT_Famille.Famille_Id"
            Sql = Sql & "	INNER JOIN CFT_ArticleEcran ON CFT_Article.Article_Id = CFT_ArticleEcran.Article_Id "
            Sql = Sql & "	INNER JOIN CFT_Ecran ON CFT_ArticleEcran.Ecran_Id = CFT_Ecran.Ecran_Id"
            Sql = Sql & "	INNER JOIN CFT_Caisse ON CFT_Ecran.Caisse_Id = CFT_Caisse.Caisse_Id"
            Sql = Sql & " WHERE Caisse_Num = " & BorneCafet.Numero
            Sql = Sql & " ORDER BY Famille_Lib, Article_Lib"
        End If

        If Not BDD.ExecuteSelect(Sql, "Article", DSTicket) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' This ticket carries no period, usage or receipt number, since the list does not depend
        ' on the period.
        hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.Etablissement, GetEtabInfos())
        hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.ArticleCafet, DSTicket.Tables(0))
        hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.BornePassage, BorneCafet.Numero.ToString)
        'Edition 5 : liste article du jour
        Trans.ImprimerTicketCafet(CType(Trans.CartesPIC(BorneCafet.Lecteur1), CartePIC).Imprimante, hsValeurs, frmTransPIC.TypeTicketCafet.ListArticle)
        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' The pre-order data comes from GetPrecommandeCafetToPrint for the period, the till and the
    ''' selected usages. Any exception is shown in a message box, and the Finally block restores the
    ''' cursor in every case.
    ''' </summary>
    Private Sub ImprimePrecommande()
        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Attente)
        Dim hsValeurs As New Hashtable
        Try
            'Edition 7 : Precommande
            Dim Precommande As DataSet = VELRELIA.Global.Resto.GetPrecommandeCafetToPrint(tsPeriode.DateDebut, tsPeriode.DateFin, BorneCafet.Numero, Me.EditionUsage.Valeur)
            hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.Monnaie, Convert.GetLibMonnaie(Environnement.GetCurrencySymbol()))
            hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.ArticleCafet, Precommande)
            ' The till is shown by its label instead of its number.
            hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.BornePassage, ListLibBorne.GetLibBorne(VELRELIA.Global.Appli.Resto, BorneCafet.Numero, LibBorne.TypeAffichage.LibSeul))
            Trans.ImprimerTicketCafet(CType(Trans.CartesPIC(BorneCafet.Lecteur1), CartePIC).Imprimante, hsValeurs, frmTransPIC.TypeTicketCafet.Precommande)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Normal)
        End Try
    End Sub

    Private Sub ImprimeSynthesePrecommande()
        ' Nothing selects the global variant: no till filter, an empty establishment header and
        ' 'Toutes' as till label.
        ImprimeSynthesePrecommande(Nothing)
    End Sub

    ''' <summary>
    ''' Counts the pending pre-orders of the period and, if there are any, totals the ordered
    ''' quantity per article for the ticket. borneSelf restricts the count to one self till; Nothing
    ''' means all tills.
    ''' </summary>
    Private Sub ImprimeSynthesePrecommande(borneSelf As Integer?)
        '.  Déclaration des variables
        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Attente)
        Dim Sql As String
        Dim DSTicket As New DataSet
        Dim hsValeurs As New Hashtable
        Dim nbPrecommande As Integer = 0

        ' récupération du nombre de précommande
        Dim whereRequete As String = ""

        ' Reservation dates use the same half-open day range as the journal queries.
        whereRequete = " WHERE Passage_Reserv_Pour >= " & Convert.ToDateBDD(Me.tsPeriode.DateDebut.ToShortDateString)
        whereRequete = whereRequete & " AND Passage_Reserv_Pour < " & Convert.ToDateBDD(Me.tsPeriode.DateFin.AddDays(1).ToShortDateString)
        If borneSelf IsNot Nothing Then
            ' Passage_Borne_Self is read as a bit field in which till n is bit n-1. Example: till
            ' 3 gives mask 4, and the test keeps rows where (value & 4) = 4. Math.Pow returns a
            ' Double, which concatenates as 4.
            whereRequete = whereRequete & " AND (Passage_Borne_Self & " & Math.Pow(2, CType(borneSelf, Integer) - 1) & " = " & Math.Pow(2, CType(borneSelf, Integer) - 1) & ")"
        End If
        whereRequete = whereRequete & " AND Rsv_Passage.Appli_Id = " & Appli.Resto
        ' The usage filter is added only when at least one usage is selected; otherwise all usages
        ' are counted.
        If Not String.IsNullOrEmpty(Me.EditionUsage.Valeur) Then
            whereRequete = whereRequete & " AND Passage_Usage IN (" & Me.EditionUsage.Valeur & ")"
        End If
        whereRequete = whereRequete & " AND Passage_Ok = True"
        ' Only pre-orders not yet consumed are kept: the left join gives a null precommande_id
        ' when no journal resto row refers to the pre-order.
        whereRequete = whereRequete & " AND jResto.precommande_id IS NULL"

        Sql = "SELECT COUNT(*) As NBPrecommande"
        Sql = Sql & " FROM RSV_Passage"
        Sql = Sql & " INNER JOIN CFT_Precommande ON CFT_Precommande.Passage_Id = RSV_Passage.Passage_Id"
        Sql = Sql & " INNER JOIN TSF_Hote ON TSF_Hote.hote_Id = RSV_Passage.hote_Id"
        Sql = Sql & " LEFT JOIN Tsc_JournalResto jResto ON jResto.precommande_id = CFT_Precommande.precommande_id"
        ' Both queries reuse whereRequete, so they filter the same way; each must therefore join
        ' Tsc_JournalResto under the alias jResto.
        Sql = Sql & whereRequete

        If Not BDD.ExecuteSelect(Sql, "NbPrecommande", DSTicket) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' COUNT always returns one row, so row 0 exists.
        nbPrecommande = CType(DSTicket.Tables("NbPrecommande").Rows(0).Item("NBPrecommande"), Integer)

        ' With zero pending pre-orders, no article query runs and nothing is printed.
        If nbPrecommande <> 0 Then
            ' Quantities are summed per article over all matching pre-orders.
            Sql = "SELECT  CFT_Article.Article_Id, CFT_Article.Article_Lib, SUM(CFT_PrecommandeArticle.quantite) AS total"
            Sql = Sql & " FROM RSV_Passage"
            Sql = Sql & " INNER JOIN TSF_Hote ON TSF_Hote.hote_Id = RSV_Passage.hote_Id"
            Sql = Sql & " INNER JOIN CFT_Precommande ON CFT_Precommande.Passage_Id = RSV_Passage.Passage_Id"
            Sql = Sql & " INNER JOIN CFT_PrecommandeArticle ON CFT_PrecommandeArticle.Precommande_Id = CFT_Precommande.Precommande_Id"
            Sql = Sql & " INNER JOIN CFT_Article ON CFT_Article.Article_Id = CFT_PrecommandeArticle.Article_Id"
            Sql = Sql & " LEFT JOIN Tsc_JournalResto jResto ON jResto.precommande_id = CFT_Precommande.precommande_id"
            Sql = Sql & whereRequete
            Sql = Sql & " GROUP BY CFT_Article.Article_Id, CFT_Article.Article_Lib"

            If Not BDD.ExecuteSelect(Sql, "Article", DSTicket) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            '.  Récupération des infos Période
            Dim TicketPeriode As String
            If Me.tsPeriode.DateDebut.Equals(Me.tsPeriode.DateFin) Then
                TicketPeriode = "Du " & tsPeriode.DateDebut.ToString("ddd dd/MM/yy")
            ElseIf (tsPeriode.DateDebut.Month = tsPeriode.DateFin.Month) AndAlso tsPeriode.DateDebut.Year = tsPeriode.DateFin.Year Then
                TicketPeriode = "Du "
                TicketPeriode = TicketPeriode & tsPeriode.DateDebut.ToString("dd")
                TicketPeriode = TicketPeriode & " au " & tsPeriode.DateFin.ToString("dd")
                TicketPeriode = TicketPeriode & " " & tsPeriode.DateFin.ToString("MMMM yyyy")
            Else
                TicketPeriode = "Du " & tsPeriode.DateDebut.ToString("ddd dd/MM/yy")
                TicketPeriode = TicketPeriode & " au " & tsPeriode.DateFin.ToString("ddd dd/MM/yy")
            End If

            '.  Remplissage des Hs
            hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.nb_resa, nbPrecommande)
            hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.Usage, Me.EditionUsage.ValeurToText)
            hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.Date, TicketPeriode)
            ' The global ticket gets an empty establishment header and 'Toutes' as till label; a
            ' per-till ticket gets the establishment header and that till's label.
            If borneSelf Is Nothing Then
                hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.Etablissement, String.Empty)
            Else
                hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.Etablissement, GetEtabInfos())
            End If
            hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.ArticleCafet, DSTicket.Tables("Article"))
            If borneSelf Is Nothing Then
                hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.BornePassage, "Toutes")
            Else
                hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.BornePassage, ListLibBorne.GetLibBorne(VELRELIA.Global.Appli.Resto, borneSelf.Value, LibBorne.TypeAffichage.LibSeul))
            End If
            ' TicketGlobal is True only for the call without a till.
            hsValeurs.Add(frmTransPIC.ChampsUtilsTicket.TicketGlobal, borneSelf Is Nothing)

            'Edition 8 : Synthèse Precommande
            Trans.ImprimerTicketCafet(CType(Trans.CartesPIC(BorneCafet.Lecteur1), CartePIC).Imprimante, hsValeurs, frmTransPIC.TypeTicketCafet.SynthesePrecommande)
            System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Normal)
        End If
    End Sub

    ''' <summary>
    ''' Returns the shared WHERE body, without the WHERE keyword, used by every passage report.
    ''' Callers must join TSC_JournalResto, TSF_Hote and TSF_JetDistrib, because the clause refers
    ''' to their columns.
    ''' </summary>
    Private Function RequeteWherePassage(ByVal Users As String, ByVal Services As String, ByVal ServiceNull As Boolean)
        '.  Déclaration des variables
        Dim Sql As String

        ' Journal_Passage_Ok is used directly as a boolean condition.
        Sql = " TSC_Journal.Journal_Passage_Ok "
        Sql = Sql & " AND TSC_Journal.Journal_Date_Heure_Action >= " & Convert.ToDateBDD(Me.tsPeriode.DateDebut.ToShortDateString)
        Sql = Sql & " AND TSC_Journal.Journal_Date_Heure_Action < " & Convert.ToDateBDD(Me.tsPeriode.DateFin.AddDays(1).ToShortDateString)
        Sql = Sql & " AND TSC_Journal.Journal_Acte = " & Acte.Cafeteria
        Sql = Sql & " AND JournalResto_Borne = " & BorneCafet.Numero


        ' Users arrive already quoted and comma-separated from GetSelection, so they go straight
        ' into the IN list; an empty list applies no user filter.
        If Users.Length > 0 Then
            Sql = Sql & " AND Journal_User In (" & Users & ")"
        End If

        ' EditionUsage.Valeur is inserted as a comma-separated IN list; when empty, every usage is
        ' included.
        If Me.EditionUsage.Valeur.Length > 0 Then
            Sql = Sql & "			AND Journal_Usage IN (" & Me.EditionUsage.Valeur & ") "
        End If

        ' Rows with a null service are included only when a checked grid row had an empty service.
        ' Example: Services '2,5' with ServiceNull gives (service In (2,5) OR service Is Null).
        ' When only empty services are checked, Services is empty and no service filter is added
        ' at all.
        If Services.Length > 0 Then
            Sql = Sql & " AND (JournalResto_Cft_Service In (" & Services & ")"
            If ServiceNull Then
                Sql = Sql & " OR JournalResto_Cft_Service Is Null"
            End If
            Sql = Sql & ") "
        End If

        ' Same establishment rule as in SelectListeService: either the host's or the Jet
        ' distribution's establishment must be authorised.
        Sql = Sql & " AND (TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        Sql = Sql & "      OR TSF_JetDistrib.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        Sql = Sql & "     ) "
        Return Sql
    End Function

    ''' <summary>
    ''' Builds comma lists from the checked grid rows: user names quoted through ToTxtBDD, service
    ''' values as raw text. While the grid is hidden it does nothing and leaves the ByRef values as
    ''' passed.
    ''' </summary>
    Private Sub GetSelection(ByRef ListUser As String, ByRef ListService As String, ByRef AddServiceNull As Boolean)
        If Me.grdService.Visible Then
            Dim NewUser As String
            Dim NewService As String

            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.grdService.Rows
                If Me.grdService.RowChecked(row) Then
                    NewUser = Convert.ToTxtBDD(row.Cells("Journal_User").Text)
                    ' A user already in the list is skipped, so each user appears once even though
                    ' the grid has one row per service and user.
                    If ListUser.IndexOf(NewUser) = -1 Then
                        If Not ListUser.Equals(String.Empty) Then
                            ListUser = ListUser & ","
                        End If
                        ListUser = ListUser & NewUser
                    End If
                    NewService = row.Cells("JournalResto_Cft_Service").Text.Trim()
                    ' Services are compared as whole items after splitting, so 1 is not taken for
                    ' part of 12. An empty service is never listed; it sets AddServiceNull
                    ' instead.
                    If NewService <> "" AndAlso Array.IndexOf(ListService.Split(","c), NewService) = -1 Then
                        If Not ListService.Equals(String.Empty) Then
                            ListService = ListService & ","
                        End If
                        ListService = ListService & NewService
                    End If
                    If NewService = "" Then
                        AddServiceNull = True

                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Adds one to the receipt counter stored in CFT_Config for Etab_Id 1, then reads it back, so a
    ''' counter at n returns n+1. When either statement fails it shows the error and returns
    ''' Nothing, which is 0 for Integer.
    ''' </summary>
    Private Function GetNumReleve() As Integer
        '.  Déclaration des variables
        Dim sql As String
        Dim ValeurRel As DataSet = New DataSet("ValeurRel")

        sql = "UPDATE CFT_Config"
        sql = sql & "  SET Config_Num_Releve = Config_Num_Releve + 1"
        sql = sql & " WHERE Etab_Id = " & 1

        If Not BDD.ExecuteUpdate(sql) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        sql = "SELECT Config_Num_Releve"
        sql = sql & " FROM CFT_Config "
        sql = sql & " WHERE Etab_Id = " & 1

        If Not BDD.ExecuteSelect(sql, "Releve", ValeurRel) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Else
            ' Convert.ToInt turns the first row's value into the Integer result.
            Return Convert.ToInt(ValeurRel.Tables(0).Rows(0).Item("Config_Num_Releve"))
        End If
    End Function

    ''' <summary>
    ''' Places the form at the top left of its container with the given size, rebuilds the usage
    ''' checkboxes, unchecks them all, selects the current usage and then loads the grid, so the
    ''' grid query runs with the period already set in tsPeriode.
    ''' </summary>
    Public Overloads Sub Show(ctrlSize As Size)
        Me.Location = New Point(0, 0)
        Me.Size = ctrlSize
        Me.BringToFront()
        Me.Visible = True

        ' EditionUsage is rebuilt from the usage list of the restaurant application before its
        ' checkboxes are touched.
        EditionUsage.Init(Liste.ListeUsage(Appli.Resto))
        Try
            ' The For Each casts every child control to UltraCheckEditor. Any exception here,
            ' including one from setting Valeur, is ignored, so the grid still loads.
            For Each chkUsage As Infragistics.Win.UltraWinEditors.UltraCheckEditor In EditionUsage.Controls
                chkUsage.Checked = False
            Next
            EditionUsage.Valeur = UsageActuel
        Catch ex As Exception

        End Try

        SelectListeService()
    End Sub

    Public Sub Init()
        ' Applies the HierSeul preset of TS_Periode.InitDate to the period control.
        tsPeriode.InitPeriode(VELRELIA.ControlsLook.TS_Periode.InitDate.HierSeul)
    End Sub
End Class
