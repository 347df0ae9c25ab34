' Handles the cafeteria's article and formule buttons on the main form. A click is checked against
' stock, the current passage's rules and plateau rights, then added to the ticket and echoed as
' two 20-character lines on the terminal and client display and as a large total on pnlTotal.
' Button screens are tabs of tabEcrans, each holding one button-group control whose clicks come
' back to BoutonsCafet_Click. InitGroupeBoutons builds the till's normal screens;
' InitGroupeBoutonsFormule swaps them for one screen per family of a chosen formule, and the click
' handler restores the normal screens once ctrlTicket.NbArticlesDansFormule reaches zero. The file
' also watches EVROTEC.CFG, stamps the day's journal entries with the closed service, and places
' overlay controls.
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.DateTime.DateTime
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Config.Config
Imports VELRELIA.Environnement
Imports VELRELIA.Conversion
Imports VELRELIA.Passe
Imports VELRELIA.Global
Imports VELRELIA.Database
Imports VELRELIA.Forms
Imports VELRELIA.ControlsActif
Imports VELRELIA.ControlsLook
Imports VELRELIA.Graphisme


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Variables"

    Private sTexte As String

#End Region

#Region "Init Bouton Cafet"
    ''' <summary>
    ''' Runs for every article or formule button on every screen, because each Add* method wires its
    ''' control's CurrentButtonClick here. A failed check does not always stop the method: an empty
    ''' stock or a refused plateau only clears bValidateFormule, and the display update at the end
    ''' still runs for the non-CJ branch.
    ''' </summary>
    Private Sub BoutonsCafet_Click(ByVal e As ArticleEventArgs)

        ' Clicks are ignored while no passage is in progress, since every later step reads its
        ' rules and balances.
        If BorneCafet.PassageEnCours Is Nothing Then
            Exit Sub
        End If

        Dim bPoint As Boolean = ConfigEVROTEC.Value("bCFTAfficherEnPoints", False)
        Dim bValidateFormule As Boolean = True
        ' Formule buttons skip the stock check; only plain articles with stock management on and a
        ' stock of zero or less are refused here.
        If Not TypeOf e Is VELRELIA.ControlsLook.FormuleEventArgs AndAlso BorneCafet.PassageEnCours.GestionStock AndAlso e.ArticleStock <= 0 Then
            MessageBox.Show("Il n'y a plus de '" & e.Libelle & "'." & vbCrLf & "Le stock est vide !", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            bValidateFormule = False
        End If

        ' For a youth consumption passage, only a plateau article is accepted, and only on an
        ' empty ticket; anything else is flagged as refused on Aff1 and the method ends before any
        ' display update.
        If TypeOf BorneCafet.PassageEnCours Is PassageCafetCJ Then
            'Passage plateau depuis consommation jeune
            If ctrlTicket.RowsCount > 0 OrElse e.Plateau = False Then
                Aff1.ArticleRefuse()
                Exit Sub
            End If

            Aff1.ResetArticleRefuse()

            If bValidateFormule Then
                ctrlTicket.AddArticle(e, False)
            End If
        Else
            ' An article whose points would drive the ticket total below zero is ignored outright.
            ' For example, a total of 100 plus an article of -150 gives -50, so nothing happens.
            If ctrlTicket.TotalPoints + e.Nb_Points < 0 Then
                Exit Sub
            End If

            Dim PrendPlateauSup As Boolean = False
            Dim bPlateStdSelf As Boolean = ConfigEVROTEC.Value("bCFTPtStdSelf", False)
            Dim bPlateauStd As Boolean

            'Le Plateau Standard Self
            If bValidateFormule AndAlso e.Plateau Then
                ' bPlateauStd is True when the passage does not allow another standard plateau on
                ' the current ticket; PrendPlateauSup is read afterwards to choose between asking
                ' the operator and refusing.
                bPlateauStd = Not BorneCafet.PassageEnCours.IsPlateauStandardSupplementaireAutorise(ctrlTicket.DataTable, PrendPlateauSup)
            Else
                bPlateauStd = False
            End If

            If bPlateauStd Then
                ' A passage whose host card is a pass card skips the refusal and the buzzer; every
                ' other card buzzes on the passage's PIC and either gets a yes/no override or a
                ' hard refusal.
                If BorneCafet.PassageEnCours.Hote_Carte_Pass = False Then
                    Trans.Buzzer(BorneCafet.PassageEnCours.PicUsed.Adresse)
                    If PrendPlateauSup Then
                        bValidateFormule = MessageBox.Show("Vous n'avez pas le droit de prendre un plateau standard supplémentaire." & vbCrLf & vbCrLf & _
                                                           "Voulez-vous quand même ajouter ce plateau ?", _
                                                           Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes
                    Else
                        MessageBox.Show("Vous n'avez pas le droit de prendre un plateau standard supplémentaire", _
                                        Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        bValidateFormule = False
                    End If
                End If

                ' With bCFTPtStdSelf on, a standard plateau that survived the rights check is
                ' still added only if a tariff and self terminal are defined for the passage.
                If bPlateStdSelf Then
                    If bValidateFormule Then
                        bValidateFormule = IsTarifEtBorneSelfDefini(BorneCafet.PassageEnCours)
                    End If
                End If
            End If

            If bValidateFormule Then
                ctrlTicket.AddArticle(e, BorneCafet.PassageEnCours.IsJourForfait)

                ' Decrements the stock carried by this click's event data, the same field the
                ' empty-stock check reads on the next click.
                e.ArticleStock -= 1

                ' A formule button switches the screens to that formule's families; a plain
                ' article belonging to a formule (Formule_Id other than 0 or -1) moves to the next
                ' family screen, or, when NbArticlesDansFormule is zero, closes the formule and
                ' rebuilds the normal screens.
                If TypeOf e Is FormuleEventArgs Then
                    InitGroupeBoutonsFormule(e.Formule_Id, Aff1.EtabId)
                Else
                    If e.Formule_Id <> 0 AndAlso e.Formule_Id <> -1 Then
                        If ctrlTicket.NbArticlesDansFormule > 0 Then
                            GoToEcranSuivant()
                        Else
                            ctrlTicket.ValideFormule()
                            InitGroupeBoutons()
                        End If
                    End If
                End If
            End If
        End If

        Dim TransLine1 As String
        Dim TransLine2 As String
        Dim TransDebit As String
        ' Points are held in hundredths. A whole number shows without decimals, e.g. 300 gives
        ' "3", while 250 is not a multiple of 100 (250 - 2*100 = 50) and goes through
        ' AmountToDecimal.
        If bPoint Then
            If e.Nb_Points - (CInt(e.Nb_Points / 100) * 100) = 0 Then
                TransDebit = (CInt(e.Nb_Points / 100)).ToString()
            Else
                TransDebit = AmountToDecimal(e.Nb_Points)
            End If
        Else
            ' In money mode the debit is points times ctrlTicket.PointValue divided by 100, e.g.
            ' 200 points at a PointValue of 150 gives 300 before formatting.
            TransDebit = AmountToDecimal(e.Nb_Points * ctrlTicket.PointValue / 100)
        End If
        TransLine1 = CalculAffichage(e.Libelle, TransDebit)

        If bPoint Then
            If ctrlTicket.TotalPoints - (CInt(ctrlTicket.TotalPoints / 100) * 100) = 0 Then
                TransLine2 = "Total : " & (CInt(ctrlTicket.TotalPoints / 100)).ToString()
            Else
                TransLine2 = "Total : " & AmountToDecimal(ctrlTicket.TotalPoints)
            End If
            AfficheTotal(ctrlTicket.TotalPoints)
        Else
            ' The second line shows the balance left after this ticket next to the ticket total,
            ' both squeezed into 20 characters by CalculAffichage.
            Dim Solde As Integer = BorneCafet.PassageEnCours.SoldeArgent - ctrlTicket.TotalArgent
            TransLine2 = CalculAffichage("Sld:" & AmountToDecimal(Solde.ToString()), "Tot:" & AmountToDecimal(ctrlTicket.TotalArgent))
            AfficheTotal(ctrlTicket.TotalArgent)
        End If
        ' Sends the same two lines to the transaction terminal with the green light and to the
        ' client display.
        Trans_Afficher(TransLine1, TransLine2, VELRELIA.DriverPIC.frmTransPIC.Voyant.Vert)
        Trans.DisplayClient(TransLine1, TransLine2)
        ModeControl(True)
    End Sub

    Private Sub pnlTotal_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlTotal.Paint
        ' Tag holds the text set by AfficheTotal; the text is drawn right-aligned twice, grey
        ' first and then white shifted two pixels left and up, which leaves a grey shadow under
        ' the white text.
        If pnlTotal.Tag IsNot Nothing Then      'Ne dessine rien si pas de texte
            Dim grfx As Graphics = e.Graphics
            Dim fntTexte As New Font("Verdana", 26, FontStyle.Bold, GraphicsUnit.Point)
            Dim dim1 As SizeF = grfx.MeasureString(pnlTotal.Tag, fntTexte, New SizeF(pnlTotal.Width, pnlTotal.Height))
            grfx.DrawString(pnlTotal.Tag, fntTexte, Brushes.Gray, New PointF(pnlTotal.Width - dim1.Width, 3))
            grfx.DrawString(pnlTotal.Tag, fntTexte, Brushes.White, New PointF((pnlTotal.Width - 2) - dim1.Width, 1))
        End If
    End Sub

#End Region

#Region "Espion Fichier EVROTEC"

    Private Sub EspionEVROTEC_Changed(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles EspionEVROTEC.Changed
        MessageBox.Show("Le fichier EVROTEC.CFG a été modifié :" & vbNewLine & "Pour appliquer les changements, vous devez redémarrer la Cafétéria.", "ATTENTION", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        ' This watcher stops raising events after the first change warning, so a later delete or
        ' rename of EVROTEC.CFG is no longer reported until restart.
        EspionEVROTEC.EnableRaisingEvents = False

    End Sub

    ''' <summary>
    ''' Raised by the same watcher, so this alert no longer appears after a change warning has
    ''' turned events off.
    ''' </summary>
    Private Sub EspionEVROTEC_Deleted(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles EspionEVROTEC.Deleted
        MessageBox.Show("Le fichier EVROTEC.CFG a été supprimé : " & vbNewLine & "Le programme ne pourra plus fonctionner !", "ALERTE", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Private Sub EspionEVROTEC_Renamed(ByVal sender As Object, ByVal e As System.IO.RenamedEventArgs) Handles EspionEVROTEC.Renamed
        ' A rename whose new name is EVROTEC.CFG, such as restoring the file, raises no alert.
        If e.Name <> "EVROTEC.CFG" Then
            MessageBox.Show("Le fichier EVROTEC.CFG a été renommé : " & vbNewLine & "Le programme ne pourra plus fonctionner !", "ALERTE", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

#End Region

#Region "Fonctions"

    ''' <summary>
    ''' Each tab page built by the Add* methods holds exactly one button-group control, so disposing
    ''' Controls(0) frees it before the page is emptied; callers then clear the tabs themselves.
    ''' </summary>
    Private Sub RazTabs()
        For Each tab As Infragistics.Win.UltraWinTabControl.UltraTab In tabEcrans.Tabs
            If tab.TabPage.Controls.Count > 0 Then
                tab.TabPage.Controls(0).Dispose()
            End If
            tab.TabPage.Controls.Clear()
        Next
        GC.Collect()
    End Sub

    ''' <summary>
    ''' Adds one normal screen: a button group with the designer's BoutonsCafet bounds, placed on a
    ''' new last tab and then initialised for the till, screen number and the article-of-the-day
    ''' setting.
    ''' </summary>
    Private Sub AddEcran(ByVal Caisse_Id As Integer, ByVal Num_Ecran As Integer)
        Dim tsb As New TS_BoutonCafetGroupeArticle
        tsb.Location = BoutonsCafet.Location
        tsb.Size = BoutonsCafet.Size
        tsb.ModeEdit = 0
        tabEcrans.Tabs.Add()
        tabEcrans.Tabs(tabEcrans.Tabs.Count - 1).TabPage.Controls.Add(tsb)
        tsb.Init(Caisse_Id, Num_Ecran, configCafet("configArticleDuJour").ToString())
        AddHandler tsb.CurrentButtonClick, AddressOf BoutonsCafet_Click
    End Sub

    ''' <summary>
    ''' Adds one page of a formule family; offset is the index of the first article shown, a
    ''' multiple of 35 supplied by InitGroupeBoutonsFormule, and FirstEcran marks the formule's very
    ''' first page.
    ''' </summary>
    Private Sub AddEcranFamilleFormule(ByVal formule_Id As Integer, ByVal famille_parent_id As Integer, ByVal FirstEcran As Boolean, ByVal offset As Integer)
        Dim tsb As New TS_BoutonCafetGroupeArticle
        tsb.Location = BoutonsCafet.Location
        tsb.Size = BoutonsCafet.Size
        tsb.ModeEdit = 0
        tabEcrans.Tabs.Add()
        tabEcrans.Tabs(tabEcrans.Tabs.Count - 1).TabPage.Controls.Add(tsb)
        tsb.Init(formule_Id, famille_parent_id, FirstEcran, configCafet("configArticleDuJour").ToString, offset)
        AddHandler tsb.CurrentButtonClick, AddressOf BoutonsCafet_Click
    End Sub

    ''' <summary>
    ''' The formule screen is inserted at index 0 so it stays first, ahead of the normal screens
    ''' already built; its clicks go to BoutonsCafetFormule_Click instead of BoutonsCafet_Click.
    ''' </summary>
    Private Sub AddEcranFormule(ByVal ds As DataSet)
        Dim tsb As New TS_BoutoncafetGroupeFormule
        tsb.Location = BoutonsCafet.Location
        tsb.Size = BoutonsCafet.Size
        tsb.ModeEdit = 0
        tabEcrans.Tabs.Insert(0).TabPage.Controls.Add(tsb)
        tsb.Init(ds)
        AddHandler tsb.CurrentButtonClick, AddressOf BoutonsCafetFormule_Click
    End Sub

    ''' <summary>
    ''' Only sets pnlTotal.Tag and invalidates the panel; pnlTotal_Paint does the drawing.
    ''' </summary>
    Private Sub AfficheTotal(ByVal Montant As Integer)

        If ConfigEVROTEC.Value("bCFTAfficherEnPoints", False) Then
            If Montant - (CInt(Montant / 100) * 100) = 0 Then
                pnlTotal.Tag = CInt(Montant / 100).ToString() & " Pt"
            Else
                pnlTotal.Tag = AmountToDecimal(Montant) & " Pt"
            End If
            ' The plural "s" is added above one point: 100 shows "1 Pt", while 300 shows "3 Pts".
            If Math.Abs(Montant) > 100 Then
                pnlTotal.Tag &= "s"
            End If
        Else
            pnlTotal.Tag = AmountToDecimal(Montant) & " " & Environnement.GetCurrencySymbol
        End If

        pnlTotal.Invalidate()
    End Sub

    ''' <summary>
    ''' The passage list covers the form from the top down to the bottom of Aff1.
    ''' </summary>
    Public Sub AfficherListePassage()
        ctrlListePassage.Location = New Point(0, 0)
        ctrlListePassage.Height = Aff1.Bottom
        ctrlListePassage.Width = fMain.Width
        ctrlListePassage.BringToFront()
        ctrlListePassage.Visible = True
    End Sub

    ''' <summary>
    ''' The payment control covers the form from the top down to the top of Aff1, leaving Aff1
    ''' visible.
    ''' </summary>
    Public Sub AfficherEncaissement()
        ctrlEncaiss.Location = New Point(0, 0)
        ctrlEncaiss.Height = Aff1.Top
        ctrlEncaiss.Width = fMain.Width
        ctrlEncaiss.BringToFront()
        ctrlEncaiss.Visible = True
    End Sub

    ''' <summary>
    ''' Builds a 20-character display line, left text first and right text last. With "Café" and
    ''' "1,50" (4+4+1 = 9 &lt; 20) it pads 12 spaces. With a 22-character left text and "3,20"
    ''' (22+4+1 = 27) it keeps 22-7 = 15 characters, then one space and the right text. textDroite
    ''' must be shorter than 20 characters, or the Substring length becomes negative.
    ''' </summary>
    Private Function CalculAffichage(ByVal textGauche As String, ByVal textDroite As String) As String
        Dim textAfficher As String = ""

        If textGauche.Length + textDroite.Length + 1 >= 20 Then
            textAfficher = textGauche.Substring(0, textGauche.Length - (textGauche.Length + textDroite.Length + 1 - 20)) & " " & textDroite
        Else
            textAfficher = textGauche & Space(20 - (textGauche.Length + textDroite.Length)) & textDroite
        End If

        Return textAfficher
    End Function

    ''' <summary>
    ''' Stamps today's journal entries with the current service number: entries from midnight today
    ''' up to midnight tomorrow, whose host or jet distributor belongs to an authorised
    ''' establishment.
    ''' </summary>
    Private Sub ClotureService()
        Dim LJourResto As New DataSet
        Dim sSQL As String
        sSQL = " UPDATE TSC_JournalResto "
        sSQL = sSQL & "	SET JournalResto_Cft_Service = " & NumService.ToString()

        sSQL = sSQL & " WHERE Journal_Id In ("
        sSQL = sSQL & "	SELECT TSC_Journal.Journal_Id "
        sSQL = sSQL & " FROM TSC_Journal "
        sSQL = sSQL & "   INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id"
        sSQL = sSQL & "	LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id"
        sSQL = sSQL & "	LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id"
        sSQL = sSQL & "	LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id"
        sSQL = sSQL & " WHERE Journal_Date_Heure_Action >= " & Convert.ToDateBDD(Now.ToShortDateString())
        sSQL = sSQL & "	AND TSC_Journal.Journal_Date_Heure_Action < " & Convert.ToDateBDD(Now.AddDays(1).ToShortDateString())
        sSQL = sSQL & "   AND (TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        sSQL = sSQL & "      OR TSF_JetDistrib.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        sSQL = sSQL & "     ) "
        ' Only entries with no service yet are updated, so a later closure never overwrites the
        ' number given by an earlier one.
        sSQL = sSQL & "	AND JournalResto_Cft_Service Is Null)"

        If Not BDD.ExecuteUpdate(sSQL) Then
            'Message d'erreur
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Shows the keyboard password form modally with the configured password and on-screen keyboard
    ''' option.
    ''' </summary>
    Private Sub DeverrouillerClavier()
        fPasseClavier = AfficherForm(fPasseClavier, GetType(VELRELIA.Forms.frmPasseClavier))

        fPasseClavier.PassWord = ConfigEVROTEC.Value("sCFTPwdClavier")
        ' ShowDialog cannot open a form that is already visible, so the form is hidden first in
        ' case AfficherForm left it shown.
        fPasseClavier.Visible = False
        fPasseClavier.ClavierVisuel = ConfigEVROTEC.Value("bCFTClavierVisuel", False)

        fPasseClavier.ShowDialog()

    End Sub

    Private Function GetTitreFeuille() As String
        Dim IpValue As String
        Dim Port As String

        ' The title uses the network address and port when bCheminReseau is set, and the local
        ' ones otherwise.
        If ConfigEVROTEC.Value("bCheminReseau", False) = True Then
            IpValue = ConfigEVROTEC.Value("sIpReseau")
            Port = ConfigEVROTEC.Value("iPortIpReseau")
        Else
            IpValue = ConfigEVROTEC.Value("sIpLocal")
            Port = ConfigEVROTEC.Value("iPortIpLocal")
        End If

        Return Utils.TitleVersion("CAFETERIA", IpValue, Port) & "  -   " & rmMessage.GetString("mode_fonctionnement_cafet") & " : " & FctCafet.ToString
    End Function

    ''' <summary>
    ''' True enables and False disables the button group on every tab, the only control each page
    ''' holds.
    ''' </summary>
    Private Sub InhibeBoutonsCafet(Value As Boolean)
        For Each tab As Infragistics.Win.UltraWinTabControl.UltraTab In tabEcrans.Tabs
            If tab.TabPage.Controls.Count > 0 Then
                tab.TabPage.Controls(0).Enabled = Value
            End If
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the normal screens of the current till: every existing tab is disposed, then one
    ''' tab is added for each screen number from 0 up to the highest one that has articles.
    ''' </summary>
    Private Sub InitGroupeBoutons()
        Dim sSQL As String
        Dim ds As New DataSet
        Dim ecranLib As String
        Dim EcranNum, I, Caisse_Id As Integer

        Windows.Forms.Cursor.Current = Curseur(Curseurs.Patientez)

        RazTabs()
        tabEcrans.Tabs.Clear()
        Caisse_Id = BoutonsCafet.GetCaisseId(BorneCafet.Numero)

        ' Marks that no formule is being composed, the state InitGroupeBoutonsFormule sets back to
        ' True.
        startFormule = False

        sSQL = "SELECT Max(Ecran_Num) As NumEcranMax"
        sSQL = sSQL & " FROM CFT_Ecran "
        sSQL = sSQL & " WHERE Caisse_Id = " & Caisse_Id
        If Not BDD.ExecuteSelect(sSQL, "Ecran", ds) Then
            ' Message d'erreur
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        sSQL = "SELECT Ecran_Lib, Ecran_Id, Ecran_Num"
        sSQL = sSQL & " FROM CFT_Ecran "
        sSQL = sSQL & " WHERE Caisse_Id = " & Caisse_Id
        If Not BDD.ExecuteSelect(sSQL, "EcranLib", ds) Then
            ' Message d'erreur
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' Tables(0) is the "Ecran" table filled first, holding the single maximum Ecran_Num for
        ' this till.
        EcranNum = ToInt(ds.Tables(0).Rows(0).Item(0))
        For I = 0 To EcranNum
            If BoutonsCafet.existeArticle(Caisse_Id, I, configCafet("configArticleDuJour").ToString) Then
                AddEcran(Caisse_Id, I)
                UpdateStock(tabEcrans.Tabs(tabEcrans.Tabs.Count - 1))
                Dim drs() As DataRow
                ' Labels come from the second query; a screen with no row or a null label keeps
                ' the tab's default text.
                drs = ds.Tables("EcranLib").Select("Ecran_Num = " & I.ToString)
                If drs.Length > 0 Then
                    If Not IsDBNull(drs(0).Item("Ecran_Lib")) Then
                        ecranLib = drs(0).Item("Ecran_Lib")
                        tabEcrans.Tabs(tabEcrans.Tabs.Count - 1).Text = ecranLib
                    End If
                End If
            End If
        Next

        ' Only when the TeamBox application is active are the till's non-preorderable formules
        ' fetched; a failed call shows the error and leaves the normal screens without a formule
        ' tab.
        If ListAppli.ContainsKey(Appli.TeamBox) AndAlso ListAppli(Appli.TeamBox).IsActivate Then
            Dim dsFormule As New DataSet
            Try
                dsFormule = TeamBoxClientWS.RestCallDataSet("/cafeteria/formules?precommandable=false&numCaisse=" & BorneCafet.Numero)
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try
            ' A non-empty result becomes a first tab named "Formules", selected so the operator
            ' starts there.
            If dsFormule.Tables.Count > 0 Then
                If dsFormule.Tables(0).Rows.Count > 0 Then
                    AddEcranFormule(dsFormule)
                    tabEcrans.Tabs(0).Text = "Formules"
                    tabEcrans.Tabs(0).Selected = True

                End If
            End If
        End If

        Windows.Forms.Cursor.Current = Curseur(Curseurs.ValideModif)

    End Sub

    ''' <summary>
    ''' Replaces all screens with the families of one formule, ordered by family rank. Each row
    ''' counts the formule's articles under one parent family, and each family gets pages of 35
    ''' articles.
    ''' </summary>
    Private Sub InitGroupeBoutonsFormule(ByVal Formule_Id As Integer, Optional ByVal EtabId As Integer = -1)

        Dim sSQL As String
        Dim ds As New DataSet
        Dim nb_articles_formule As Integer
        Dim famille_parent_id As Integer
        Dim record As DataRow
        Dim j As Integer


        Windows.Forms.Cursor.Current = Curseur(Curseurs.Patientez)

        sSQL = "SELECT DISTINCT(fParent.Famille_Lib), formule.Formule_Id, fParent.Famille_Id,"
        sSQL = sSQL & " COALESCE(COUNT(a.article_id),0) AS NbArticles,"
        sSQL = sSQL & " fParent.famille_rang AS position"
        sSQL = sSQL & " FROM Cft_Formule formule"
        sSQL = sSQL & " INNER JOIN Cft_FormuleArticle fa on fa.Formule_Id = formule.Formule_Id"
        sSQL = sSQL & " INNER JOIN Cft_Article a on a.Article_Id = fa.Article_Id "
        sSQL = sSQL & " INNER JOIN Cft_Famille f on f.Famille_Id = a.Famille_Id "
        sSQL = sSQL & " INNER JOIN Cft_Famille fParent on fParent.Famille_Id = f.Famille_Famille_Id "
        sSQL = sSQL & " WHERE (formule.Formule_Id = " & Formule_Id & ")"

        ' With the article-of-the-day option on, only articles whose bit for today is set are
        ' counted. For a GetDayOfWeek value of 3 the mask is 2^2 = 4, so the article needs
        ' article_article_du_jour & 4 = 4.
        If Not configCafet Is Nothing Then
            If configCafet("configArticleDuJour").ToString() = "True" Then
                Dim iDayOfWeek As Integer = VELRELIA.DateTime.DateTime.GetDayOfWeek(Now)
                sSQL = sSQL & " AND a.article_article_du_jour & CAST(power(2, " & iDayOfWeek - 1 & ") AS integer) = power(2, " & (iDayOfWeek - 1) & ")  "
            End If
        End If

        sSQL = sSQL & " GROUP BY fParent.Famille_Lib, formule.Formule_Id, fParent.Famille_Id"
        sSQL = sSQL & " ORDER BY position"

        If Not BDD.ExecuteSelect(sSQL, "EcranLib", ds) Then
            ' Message d'erreur
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim offset As Integer = 0

        RazTabs()
        tabEcrans.Tabs.Clear()
        For i As Integer = 0 To ds.Tables(0).Rows.Count - 1

            record = ds.Tables(0).Rows(i)
            nb_articles_formule = CInt(record("NbArticles"))
            j = 0
            ' Runs at least once per family, even with no articles. 80 articles give pages at
            ' offsets 0, 35 and 70 (80 to 45 to 10 to -25), titled with the family name plus 1, 2
            ' and 3; 20 or exactly 35 articles give one page with the bare name.
            Do
                AddEcranFamilleFormule(CInt(record("Formule_Id")), CInt(record("Famille_Id")), i = 0 And (j = 0), 35 * j)

                If BorneCafet.PassageEnCours.GestionStock Then
                    UpdateStock(tabEcrans.Tabs(tabEcrans.Tabs.Count - 1))
                End If

                nb_articles_formule = nb_articles_formule - 35
                tabEcrans.Tabs(tabEcrans.Tabs.Count - 1).Text = record("Famille_Lib") & IIf(nb_articles_formule > 0 Or j > 0, j + 1, "")

                ' Every page after the first family's pages starts disabled, so the operator
                ' begins with the first family.
                If i > 0 Then
                    tabEcrans.Tabs(tabEcrans.Tabs.Count - 1).Enabled = False
                End If
                j = j + 1
            Loop Until nb_articles_formule <= 0
        Next

        SelectedTabChanged()

        startFormule = True
        ' The ticket's formule counter starts at the number of families; BoutonsCafet_Click reads
        ' it to decide between the next screen and closing the formule.
        ctrlTicket.NbArticlesDansFormule = ds.Tables(0).Rows.Count
        Windows.Forms.Cursor.Current = Curseur(Curseurs.ValideModif)

    End Sub

#End Region

End Class
