' Handles the ticket side of the cafeteria checkout form: keeping the article stock counts on
' screen in step with ticket lines, numbering tickets and services per day and terminal from the
' journal tables, enabling entry buttons, showing status messages and the on-screen keyboard,
' resuming an earlier passage, and shutting down. Ticket lines live in ctrlTicket's DataTable, and
' stock counts live on the article buttons hosted as the first control of each tabEcrans tab;
' DeleteStock and UpdateStock both walk that same tab layout. InitControls builds the hidden
' overlay controls, starts the config file watcher and loads the REST configuration before the
' button groups are built. ReprisePassage rebuilds a ticket from stored consumption rows and then
' either starts a new passage or resumes the current one. Quitter writes closing messages to the
' displays before releasing them and ending the process.
Imports Infragistics.Win.UltraWinMaskedEdit
Imports VELRELIA.ControlsActif
Imports VELRELIA.ControlsLook
Imports VELRELIA.Message
Imports VELRELIA.Conversion
Imports VELRELIA.DriverPIC
Imports VELRELIA.Environnement
Imports VELRELIA.Global
Imports Cafet.modFonctions
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports VELRELIA.Passe
Imports Cafet.modMain
Imports VELRELIA.Forms

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Gives stock back to the article buttons when a ticket line is removed. When the selected
    ''' line is a formula header, the articleId argument is ignored and the articles of the
    ''' formula's component lines are used instead. Each matching button gets back one unit,
    ''' whatever the line's quantity.
    ''' </summary>
    Private Sub DeleteStock(ByVal articleId As Integer)
        Try
            Dim btn As TS_BoutonCafetGroupeArticle
            Dim oRow As UltraWinGrid.UltraGridRow = ctrlTicket.RowSelect
            Dim listArtId As New List(Of Integer)()
            'Récupère les articles à supprimer de la formule
            If Not IsDBNull(oRow.Cells("Formule").Value) AndAlso oRow.Cells("Formule").Value = True Then
                ' Component lines are read from the DataTable starting just after the selected
                ' grid row's position, so the grid and the table must list lines in the same
                ' order. The scan runs to the end of the table. A line counts when it carries the
                ' same Formule_Id and is not a formula header itself.
                Dim formuleId As Integer = oRow.Cells("Formule_Id").Value
                Dim row As Integer = oRow.Index + 1
                For index As Integer = row To ctrlTicket.DataTable.Rows.Count - 1 Step 1
                    If Not IsDBNull(ctrlTicket.DataTable.Rows(index)("Formule_Id")) AndAlso ctrlTicket.DataTable.Rows(index)("Formule_Id") = formuleId AndAlso ctrlTicket.DataTable.Rows(index)("Formule") = False Then
                        ' Duplicates are dropped, so an article repeated in the formula still
                        ' returns one unit. Example: formula 7 with lines for articles 12, 30 and
                        ' 30 gives the list {12, 30}, and each of those buttons gets +1.
                        If Not listArtId.Contains(ctrlTicket.DataTable.Rows(index)("Article_Id")) Then
                            listArtId.Add(ctrlTicket.DataTable.Rows(index)("Article_Id"))
                        End If
                    End If
                Next
            Else
                listArtId.Add(articleId)
            End If

            ' Supprime le Stock des Articles
            For Each tab As UltraTab In tabEcrans.Tabs
                ' Only tabs whose first child is a button group hold article buttons; other tabs
                ' are skipped. The For Each casts each child of the group to
                ' TS_BoutonCafetArticle. An Article_Id of 0 marks a button with no article.
                If tab.TabPage.Controls.Count > 0 AndAlso TypeOf tab.TabPage.Controls.Item(0) Is TS_BoutonCafetGroupeArticle Then
                    btn = CType(tab.TabPage.Controls.Item(0), TS_BoutonCafetGroupeArticle)
                    For Each cafetART As TS_BoutonCafetArticle In btn.Controls
                        If cafetART.Article_Id <> 0 Then
                            If listArtId.Contains(cafetART.Article_Id) Then
                                cafetART.ArticleInfo.ArticleStock += 1
                            End If
                        End If
                    Next
                End If
            Next
        Catch ex As Exception
            ' Errors are only written to the console; counts already adjusted before the error
            ' stay adjusted.
            Console.WriteLine("DeleteStock: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Subtracts the quantity of each article already on the ticket from the stock of its button on
    ''' one tab. It works on whatever value the button holds, not on a saved baseline, so calling it
    ''' twice for the same ticket removes the quantities twice. Example: stock 10 with ticket lines
    ''' of Nb_Article 2 and 1 for that article gives 7.
    ''' </summary>
    Private Sub UpdateStock(ByVal tab As UltraTab)
        Try
            If tab.TabPage.Controls.Count > 0 AndAlso TypeOf tab.TabPage.Controls.Item(0) Is TS_BoutonCafetGroupeArticle Then
                Dim btn As TS_BoutonCafetGroupeArticle = CType(tab.TabPage.Controls.Item(0), TS_BoutonCafetGroupeArticle)
                For Each cafetART As TS_BoutonCafetArticle In btn.Controls
                    If cafetART.Article_Id <> 0 Then
                        ' Only positive ids are matched against ticket lines; buttons with
                        ' negative ids keep their stock.
                        If cafetART.Article_Id > 0 Then
                            For Each Rw As DataRow In ctrlTicket.DataTable.Rows
                                ' Formula header lines are skipped. Component lines carry their
                                ' own Article_Id and are counted like any other line.
                                If Not (Rw("Formule")) Then
                                    If Rw("Article_Id") = cafetART.Article_Id Then
                                        cafetART.ArticleInfo.ArticleStock = cafetART.ArticleInfo.ArticleStock - Rw("Nb_Article")
                                    End If
                                End If
                            Next
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            ' Errors are only logged to the console; buttons processed before the error keep their
            ' new counts.
            Console.WriteLine("UpdateStock: " & ex.Message)
        End Try
    End Sub

    Private Function GetDefaultConfig() As LitJson.JsonData
        Dim listEtab As String = Autorisation.GetListEtab
        Dim etabId As Integer = 0
        If Not Autorisation.IsEtabAutorised(1) AndAlso _
        listEtab <> String.Empty AndAlso listEtab <> String.Empty Then
            Dim etab() As String = listEtab.Split(CChar(","))
            etabId = CInt(etab(0))
        End If
        Dim response As LitJson.JsonData = Nothing
        Try
            ' Fetches the cafeteria configuration as JSON through the REST client. On any
            ' exception the user sees an error box and Nothing is returned instead of the
            ' exception propagating.
            response = TeamBoxClientWS.RestCall("/cafeteria/config")
        Catch ex As Exception
            MessageBox.Show("Erreur lors de la récupération de la configuration de la cafétéria : " & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return response
    End Function

    ''' <summary>
    ''' Sets ctrlTicket.NumTicket and the ticket label. When a passage is being resumed with a
    ''' positive serial number, it reuses that journal entry's ticket number. Otherwise it takes
    ''' today's highest ticket number on this terminal plus one. Both queries are limited to the
    ''' authorised establishments, matched through either the host or the distributor of the journal
    ''' entry.
    ''' </summary>
    Private Function InitNumTicket() As Integer
        Dim NumTicket As Integer, szSql As String
        Dim Reponse As New DataSet

        ' This default of 1 is kept when the query fails or returns no row.
        NumTicket = 1
        If fMain.ctrlTicket.Reprise AndAlso fMain.ctrlTicket.NumSerie > 0 Then
            ' Reprise
            szSql = "SELECT JournalResto_Cft_Ticket As NumTicket"
            szSql = szSql & " FROM TSC_JournalResto"
            szSql = szSql & "	INNER JOIN TSC_Journal ON TSC_JournalResto.Journal_Id = TSC_Journal.Journal_Id"
            szSql = szSql & "	LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id"
            szSql = szSql & "	LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id"
            szSql = szSql & "	LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id"
            szSql = szSql & " WHERE Journal_Num_Serie = " & fMain.ctrlTicket.NumSerie.ToString
            szSql = szSql & "   AND (TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ")"
            szSql = szSql & "      OR TSF_JetDistrib.Etab_Id IN (" & Autorisation.GetListEtab & ")"
            szSql = szSql & "    )"
        Else
            ' Init Numéro de ticket à 1 chaque jour
            szSql = "SELECT Max(JournalResto_Cft_Ticket) + 1 As NumTicket"
            szSql = szSql & " FROM TSC_JournalResto"
            szSql = szSql & "	INNER JOIN TSC_Journal ON TSC_JournalResto.Journal_Id = TSC_Journal.Journal_Id"
            szSql = szSql & "	LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id"
            szSql = szSql & "	LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id"
            szSql = szSql & "	LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id"
            ' The window runs from midnight today up to, but not including, midnight tomorrow, and
            ' covers this terminal only, so numbering restarts each day and each terminal counts
            ' on its own.
            szSql = szSql & " WHERE Journal_Date_Heure_Action >= " & Convert.ToDateBDD(Now.Date.ToShortDateString)
            szSql = szSql & "	AND Journal_Date_Heure_Action < " & Convert.ToDateBDD(Now.Date.AddDays(1).ToShortDateString)
            szSql = szSql & "	AND JournalResto_Borne = " & BorneCafet.Numero
            szSql = szSql & "   AND (TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ")"
            szSql = szSql & "      OR TSF_JetDistrib.Etab_Id IN (" & Autorisation.GetListEtab & ")"
            szSql = szSql & "    )"
        End If
        If Variables.BDD.ExecuteSelect(szSql, "Ticket", Reponse) = False Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf Reponse.Tables(0).Rows.Count > 0 Then
            ' MAX over no rows yields NULL, which gives 1, and a result of 0 is also turned into
            ' 1. Example: if today's highest ticket is 41, the query returns 42 and that becomes
            ' the ticket number.
            If Not IsDBNull(Reponse.Tables(0).Rows(0)("NumTicket")) Then
                NumTicket = IIf(Reponse.Tables(0).Rows(0)("NumTicket") = 0, 1, Reponse.Tables(0).Rows(0)("NumTicket"))
            Else
                NumTicket = 1
            End If
        End If
        ctrlTicket.NumTicket = NumTicket
        Me.lblTicket.Text = $"Ticket N°{ctrlTicket.NumTicket}"
    End Function

    ''' <summary>
    ''' Computes the next service number for today on this terminal into NumService. It uses the
    ''' same day window and establishment filter as the ticket number. Example: a highest service of
    ''' 3 gives 4. If the query fails, NumService keeps its previous value.
    ''' </summary>
    Private Sub InitService()
        Dim szSql As String
        Dim Reponse As New DataSet

        szSql = " SELECT Max(JournalResto_Cft_Service) As NumService"
        szSql = szSql & " FROM TSC_JournalResto"
        szSql = szSql & "   INNER JOIN TSC_Journal ON TSC_JournalResto.Journal_Id = TSC_Journal.Journal_Id"
        szSql = szSql & "	LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id"
        szSql = szSql & "	LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id"
        szSql = szSql & "	LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id"
        szSql = szSql & " WHERE Journal_Date_Heure_Action >= " & Convert.ToDateBDD(Now.Date.ToShortDateString)
        szSql = szSql & "	AND TSC_Journal.Journal_Date_Heure_Action < " & Convert.ToDateBDD(Now.Date.AddDays(1).ToShortDateString)
        szSql = szSql & "	AND JournalResto_Borne = " & BorneCafet.Numero
        szSql = szSql & "   AND (TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ")"
        szSql = szSql & "      OR TSF_JetDistrib.Etab_Id IN (" & Autorisation.GetListEtab & ")"
        szSql = szSql & "    )"

        If Variables.BDD.ExecuteSelect(szSql, "Service", Reponse) = False Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' An aggregate with no GROUP BY always returns exactly one row, so Rows(0) exists even
            ' when no service has been recorded today; the NULL MAX then gives 1.
            If IsDBNull(Reponse.Tables(0).Rows(0)("NumService")) Then
                NumService = 1
            Else
                NumService = Reponse.Tables(0).Rows(0)("NumService") + 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the entry buttons for entry mode (Saisie). Validation needs a non-empty ticket. Moving
    ''' a line up or down is also blocked while startFormule is set, but deletion stays allowed
    ''' then.
    ''' </summary>
    Private Sub ModeControl(ByVal Saisie As Boolean)
        cmdValider.Enabled = (Not ctrlTicket.IsEmpty And Saisie)
        InhibeBoutonsCafet(Saisie)
        cmdUp.Enabled = (Saisie = True AndAlso ctrlTicket.IsEmpty = False AndAlso startFormule = False)
        cmdDown.Enabled = (Saisie = True AndAlso ctrlTicket.IsEmpty = False AndAlso startFormule = False)
        cmdDelete.Enabled = (Saisie = True AndAlso ctrlTicket.IsEmpty = False)
    End Sub

    ''' <summary>
    ''' Shows a message in a 90-pixel panel docked at the bottom of the form and brought in front of
    ''' the other controls. The close timer is stopped first, so a countdown left from an earlier
    ''' message restarts for this one. It is only started again for non-static messages, so a static
    ''' message stays until something else hides the panel.
    ''' </summary>
    Public Overloads Sub AfficherMessage(Msg As String, Statique As Boolean, CouleurFond As Color)

        pnlMessage.BackColor = CouleurFond
        tmrCloseMessage.Stop()

        pnlMessage.Height = 90
        pnlMessage.Dock = DockStyle.Bottom
        pnlMessage.BringToFront()
        lblMessage.Text = Msg

        pnlMessage.Visible = True

        If Not Statique Then
            tmrCloseMessage.Start()
        End If
    End Sub

    ''' <summary>
    ''' The shorter overloads default to a timed (non-static) message and a black background.
    ''' </summary>
    Public Overloads Sub AfficherMessage(Msg As String)
        AfficherMessage(Msg, False, Color.Black)
    End Sub

    Public Overloads Sub AfficherMessage(Msg As String, Statique As Boolean)
        AfficherMessage(Msg, Statique, Color.Black)
    End Sub

    Public Overloads Sub AfficherMessage(Msg As String, CouleurFond As Color)
        AfficherMessage(Msg, False, CouleurFond)
    End Sub

    ''' <summary>
    ''' Starts or stops the on-screen keyboard selected by iCFTClavierVisuelType. It does nothing
    ''' when bCFTClavierVisuel is off or the type is neither "0" nor "1". A keyboard is started only
    ''' when it is not already running and stopped only when it is running, so repeating a call with
    ''' the same flag has no further effect.
    ''' </summary>
    Public Overloads Sub AfficherClavierVisuel(Afficher As Boolean, handle As Integer)
        If ConfigEVROTEC.Value("bCFTClavierVisuel", False) Then
            Select Case ConfigEVROTEC.Value("iCFTClavierVisuelType")
                Case CStr(0) ' Virtual Keyboard
                    If Afficher AndAlso Not Environnement.IsAppliRunning("VirtualKeyBoard") Then
                        ' A handle of -1 means none was given; any other value is passed to the
                        ' keyboard after -h.
                        If handle = -1 Then
                            Process.Start(AppDir & "\Bin\" & "VirtualKeyBoard", "-a -n")
                        Else
                            Process.Start(AppDir & "\Bin\" & "VirtualKeyBoard", "-a -n -h " & handle)
                        End If
                    ElseIf Not Afficher AndAlso Environnement.IsAppliRunning("VirtualKeyBoard") Then
                        Environnement.StopAppli("VirtualKeyBoard", False)
                    End If
                Case CStr(1) ' Clavicom
                    ' For this type, the running check and the stop use the name Clavicom while
                    ' the program started is Clavier_Visuel. A failed start is reported in a
                    ' message box rather than thrown.
                    If Afficher AndAlso Not Environnement.IsAppliRunning("Clavicom") Then
                        Try
                            Process.Start(AppDir & "\" & "Clavier_Visuel")
                        Catch ex As Exception
                            MessageBox.Show("Le Clavier visuel n'est pas installé ou un fichier est manquant.")
                        End Try
                    ElseIf Not Afficher AndAlso Environnement.IsAppliRunning("Clavicom") Then
                        Environnement.StopAppli("Clavicom", False)
                    End If
            End Select
        End If
    End Sub

    Public Overloads Sub AfficherClavierVisuel(Afficher As Boolean)
        AfficherClavierVisuel(Afficher, -1)
    End Sub

    Public Sub ErreurGrave()

        ' Shown as a timed message on a black background. The method only displays it and does not
        ' stop processing itself.
        AfficherMessage("Erreur base de données, Impossible de continuer.")

    End Sub

    ''' <summary>
    ''' Copies the name and passage time of the last passage into the ByRef arguments, but only when
    ''' LastPassage is a PassageCafet; otherwise the caller's variables keep the values they had.
    ''' Date_Passage is converted to a string on assignment.
    ''' </summary>
    Public Sub GetLastPassage(ByRef Hote_EleNom As String, ByRef Hote_ElePre As String, ByRef Heure_Passage As String)
        If LastPassage IsNot Nothing Then
            If TypeOf LastPassage Is PassageCafet Then
                Hote_EleNom = LastPassage.Hote_EleNom
                Hote_ElePre = LastPassage.Hote_ElePre
                Heure_Passage = LastPassage.Date_Passage
            End If
        End If
    End Sub

    ''' <summary>
    ''' Puts the operator display, the client display and Aff1 back to the card prompt, and labels
    ''' the counter with UsageCompteur. The texts come from the rmMessage resources by key.
    ''' </summary>
    Public Sub InitAfficheurs(ByVal UsageCompteur As String)
        Trans.AfficherPartout(rmMessage.GetString("presenter"), rmMessage.GetString("votre_carte"))
        Trans.DisplayClient(frmTransPIC.Afficheur.Init_Date)
        Aff1.MessageL2 = rmMessage.GetString("presenter_carte")
        ' Init compteur
        Compteur.Libelle = UsageCompteur
    End Sub

    Public Sub InitControls()
        ctrlTicket.Init()

        ' Each of the four overlay controls is created, hidden, initialised and then added to the
        ' form, so none of them shows until it is explicitly made visible.
        ctrlEncaiss = New TS_Encaiss
        ctrlEncaiss.Hide()

        ctrlEncaiss.Init()
        Me.Controls.Add(ctrlEncaiss)

        ctrlEdition = New TS_Edition
        ctrlEdition.Hide()

        ctrlEdition.Init()
        Me.Controls.Add(ctrlEdition)

        ctrlAide = New TS_Aide
        ctrlAide.Hide()

        ctrlAide.Init()
        Me.Controls.Add(ctrlAide)

        ctrlListePassage = New TS_ListePassage
        ctrlListePassage.Hide()

        ctrlListePassage.Init()
        Me.Controls.Add(ctrlListePassage)

        ' Watches only the file EVROTEC.CFG in the configuration directory.
        EspionEVROTEC = New IO.FileSystemWatcher(ConfigDir, "EVROTEC.CFG")
        ' Without this the watcher raises no events when EVROTEC.CFG changes.
        EspionEVROTEC.EnableRaisingEvents = True
        ' configCafet is loaded before InitGroupeBoutons runs and is Nothing when the REST call
        ' failed.
        configCafet = GetDefaultConfig()
        InitGroupeBoutons()
    End Sub

    ''' <summary>
    ''' Rebuilds the ticket from the consumption lines stored under serial number NumSerie, then
    ''' continues entry for the same host. The ticket, the total and the pre-order id are reset
    ''' before the query, so a failed query leaves an empty ticket.
    ''' </summary>
    Private Sub ReprisePassage(NumSerie As String, TotalConsomme As Integer, RepriseDernierPassage As Boolean)
        ctrlTicket.Clear()
        AfficheTotal(0)
        fListeRecherche.Precommande_Id = -1
        Dim szSql As String, Reponse As New DataSet

        ' Each consumption line is classified through the joins. estFormule is true when its own
        ' article is a formula. estArticleDansFormule is true when its parent line
        ' (Conso_conso_id) holds a formula article. Formule_Plateau is true when the formula's
        ' article has Famille_Id -1.
        szSql = "SELECT CFT_Conso.*,  TSF_Hote.Hote_Id, Hote_Elenom, Hote_Elepre, "
        szSql = szSql & "        CASE WHEN CFT_Formule.Formule_Id IS NOT NULL THEN True"
        szSql = szSql & "        ELSE False"
        szSql = szSql & "        END AS estFormule,"
        szSql = szSql & "        CASE WHEN formuleParent.Formule_Id IS NOT NULL THEN True"
        szSql = szSql & "        ELSE False"
        szSql = szSql & "        END AS estArticleDansFormule,"
        szSql = szSql & "        CASE WHEN CFT_Formule.Formule_Id IS NULL AND formuleParent.Formule_Id IS NULL THEN True"
        szSql = szSql & "        ELSE False"
        szSql = szSql & "        END AS estArticleHorsFormule,"
        'récupérer l'id de la formule si l'article est dans une formule
        szSql = szSql & " CFT_Formule.Formule_Id,"
        szSql = szSql & " formuleParent.Formule_Id AS Article_Formule_Id,"
        'récupérer si l'article ou la formule est un plateau
        szSql = szSql & " CASE "
        szSql = szSql & " WHEN aFormule.Famille_Id = -1 THEN TRUE"
        szSql = szSql & " ELSE FALSE"
        szSql = szSql & " END AS Formule_Plateau,"
        szSql = szSql & " CASE "
        szSql = szSql & " WHEN CFT_Formule.Formule_Id IS NULL AND formuleParent.Formule_Id IS NULL AND a.Famille_Id = -1 THEN TRUE"
        szSql = szSql & " ELSE FALSE"
        szSql = szSql & " END AS Article_Plateau"
        szSql = szSql & " FROM TSC_Journal"
        szSql = szSql & " INNER JOIN CFT_Conso ON TSC_Journal.Journal_Id = CFT_Conso.Journal_Id	"
        szSql = szSql & " INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id	"
        szSql = szSql & " INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        szSql = szSql & " LEFT JOIN CFT_Formule ON CFT_Formule.Article_Id = CFT_Conso.Article_Id"
        szSql = szSql & " LEFT JOIN CFT_Conso consoParentFormule ON consoParentFormule.Conso_Id = CFT_Conso.Conso_conso_id"
        szSql = szSql & " LEFT JOIN CFT_Formule formuleParent ON formuleParent.Article_Id = consoParentFormule.Article_Id"
        szSql = szSql & " LEFT JOIN CFT_Article a ON a.Article_Id = formuleParent.Article_Id"
        szSql = szSql & " LEFT JOIN CFT_Article aFormule ON aFormule.Article_Id = CFT_Formule.Article_Id"
        ' Quotes in the serial number are doubled so it stays inside the SQL string literal. Rows
        ' come back in Conso_Id order, so lines are replayed in the order they were recorded.
        szSql = szSql & " WHERE Journal_Num_Serie = '" & Replace(NumSerie, "'", "''") & "'"
        szSql = szSql & " ORDER BY Conso_Id"
        If Variables.BDD.ExecuteSelect(szSql, "Hote", Reponse) = False Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If Reponse.Tables(0).Rows.Count > 0 Then
                For Each ReponseRow As DataRow In Reponse.Tables(0).Rows
                    Dim Article As ArticleEventArgs
                    ' A formula line becomes a FormuleEventArgs carrying its own Formule_Id. A
                    ' line inside a formula takes its parent formula's id as Formule_Id.
                    If ReponseRow("estFormule") = True Then
                        Article = New FormuleEventArgs
                        Article.Formule_Id = CInt(ReponseRow("Formule_Id"))
                        Article.Plateau = CBool(ReponseRow("Formule_Plateau"))
                    ElseIf ReponseRow("estArticleDansFormule") = True Then
                        Article = New ArticleEventArgs
                        Article.Formule_Id = CInt(ReponseRow("Article_Formule_Id"))
                    Else
                        Article = New ArticleEventArgs
                        Article.Plateau = CBool(ReponseRow("Article_Plateau"))
                    End If
                    Article.Libelle = ReponseRow("Conso_Article")
                    Article.Nb_Points = CInt(ReponseRow("Conso_Nb_Point"))
                    ' Amounts and prices are converted with CInt. A NULL Tva_Taux falls back to
                    ' the default given by SiDbNull.
                    Article.Article_Mnt = CInt(ReponseRow("Conso_Mnt"))
                    Article.Article_Id = CInt(ReponseRow("Article_Id"))
                    Article.Prix_Revient = CInt(ReponseRow("Conso_Prix_Revient"))
                    Article.Tva_Taux = CInt(Convert.SiDbNull(ReponseRow("Tva_Taux"), Convert.RetourDbNull.NewDefault))
                    ctrlTicket.RepriseTicket(Article)
                Next
                ' The serial number and TotalConsomme are set on the ticket only after every line
                ' has been replayed.
                ctrlTicket.NumSerie = NumSerie
                ctrlTicket.RepriseMontant = TotalConsomme
                ' Affichage des infos de reprise sur l'afficheur opérateur et sur l'afficheur client
                Trans_Afficher(Reponse.Tables(0).Rows(0)("Hote_Elenom") & " " & Reponse.Tables(0).Rows(0)("Hote_Elepre"), "Reprise du passage", frmTransPIC.Voyant.Aucun, 0, frmTransPIC.Defilement.Statique, 0, False)
                Trans.DisplayClient(Reponse.Tables(0).Rows(0)("Hote_Elenom") & " " & Reponse.Tables(0).Rows(0)("Hote_Elepre"), "Reprise du passage")
                ' A new passage is started for the first row's host, read on reader 1, at the
                ' entry step, unless the last passage is being resumed and one is still in
                ' progress. In that case the current PassageCafet is reused: its balance is
                ' recomputed, it returns to the entry step, its CtrlPassage gets the establishment
                ' and host ids, and TesterDroitsConvive runs on it again.
                If Not RepriseDernierPassage OrElse BorneCafet.PassageEnCours Is Nothing Then
                    Aff1.Clear()
                    BorneCafet.PassageEnCours = Nothing
                    TraiterPassage(Reponse.Tables(0).Rows(0)("Hote_Id"), Trans.CartesPIC(BorneCafet.Lecteur1), PassageCafet.EtapeTraitement.Saisie)
                Else
                    If BorneCafet.PassageEnCours IsNot Nothing AndAlso TypeOf BorneCafet.PassageEnCours Is PassageCafet Then
                        Dim PassageCafet As PassageCafet = CType(BorneCafet.PassageEnCours, PassageCafet)
                        PassageCafet.RecalculerSolde()
                        PassageCafet.Etape = PassageCafet.EtapeTraitement.Saisie
                        PassageCafet.CtrlPassage.EtabId = PassageCafet.Etab_Id
                        PassageCafet.CtrlPassage.HoteId = PassageCafet.Hote_Id
                        TesterDroitsConvive(PassageCafet)

                    End If
                End If
            Else
                ' With no stored lines, only the serial number is kept and the ticket stays empty.
                ctrlTicket.NumSerie = NumSerie
            End If
        End If
    End Sub

    ''' <summary>
    ''' Closes the cafeteria session. The closing texts and TotalRepas are sent through Aff1 and
    ''' Trans before Trans's port is closed and Trans is disposed, since those calls need it still
    ''' open.
    ''' </summary>
    Public Sub Quitter()

        TimerStop()

        RazEcran()

        Aff1.InfoL1 = rmMessage.GetString("cloture_repas")
        Aff1.MessageL2 = rmMessage.GetString("total_repas") & " : " & BorneCafet.TotalRepas

        Trans_Afficher("Total des passages", BorneCafet.TotalRepas)

        Trans.DisplayClient(frmTransPIC.Afficheur.Cafet_Fermee)

        Trans.FermerPort()
        Trans.Close()
        Trans.Dispose()

        ' The search list form is closed only if it exists.
        If fListeRecherche IsNot Nothing Then
            fListeRecherche.Close()
            fListeRecherche.Dispose()
        End If

        ' Application.Exit ends the message loops. Environment.Exit(0) then ends the process with
        ' exit code 0.
        Application.Exit()

        Environment.Exit(0)

        Me.Close()
    End Sub

End Class
