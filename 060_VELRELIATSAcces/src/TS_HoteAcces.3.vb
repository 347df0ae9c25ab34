' Partial code for a host's access user control: it loads and saves the host's access profile and
' third badge number, and shows the host's passage history. SelectProfilAcces fills the
' configuration tab and stores HoteProfil_Id, which UpdateProfilAcces later uses in its WHERE
' clause, so loading must happen before saving. IsSaisieValideAccesConfiguration checks the third
' badge against other hosts, special cards and active replacement cards. The history tab runs two
' queries into one DataSet, links them by day, and binds the result to a two-level grid.
' ModifGridAccesHistorique then formats that grid and needs the second band that the relation
' creates.
Imports Infragistics.Win
Imports VELRELIA.Global.Variables
Imports VELRELIA.Conversion
Imports VELRELIA.Affichage.Affichage

Partial Public Class TS_HoteAcces
    Inherits System.Windows.Forms.UserControl

#Region "Déclaration des variables"
#End Region

#Region "Chargement données"
    ''' <summary>
    ''' Prepares the configuration tab. Old error icons are cleared first so none remain from a
    ''' previous host. The configuration right is applied to the tab, its buttons and the propagate
    ''' link before the data is reloaded.
    ''' </summary>
    Private Sub ChargeTabPageConfiguration()
        _ErrorProviderHote.Clear()
        VELRELIA.Global.Autorisation.AccesTab(VELRELIA.Global.Droit.TSF_Hote_Acces_Configuration, tabAcces.Tabs("Configuration"))
        BoutonsAccesConfiguration.AccesBoutons(VELRELIA.Global.Droit.TSF_Hote_Acces_Configuration)
        lnkPropagerProfil.AccesBoutons(VELRELIA.Global.Droit.TSF_Hote_Acces_Configuration)
        SelectProfilAcces()
    End Sub

#End Region

#Region "Vérification des champs"
    ''' <summary>
    ''' Returns False at the first conflict found or on any database error, after showing the error.
    ''' It returns True when the third badge is empty, is "0", or passes every check. An empty value
    ''' or "0" skips all lookups, so either one is accepted and saved as is.
    ''' </summary>
    Private Function IsSaisieValideAccesConfiguration() As Boolean
        Dim Requete As String
        Dim DsCarte As DataSet
        '--------------- Initialisation des erreurs ---------------
        _ErrorProviderHote.Clear()
        ' Clears tooltip errors as well as icons, so only an error raised by this run is shown.
        ResetToolTipError()
        '---------------         Vérifications       ---------------
        ' ---------- Carte3 --------------
        If txtCarte3.Text <> "" And txtCarte3.Text <> "0" Then
            ' --- Recherche si la Carte3 existe ---
            Requete = "  SELECT Hote_Id, (Hote_EleNom || ' ' || Hote_ElePre || ' dans l''établissement ''' || TSF_Etab.Etab_Nom || '''') AS NomPrenom "
            ' Builds a query for any other non-deleted host, in any establishment, that already
            ' uses the typed value in one of its three badge columns. NomPrenom carries the name
            ' and establishment into the error message.
            Requete &= " FROM TSF_Hote "
            Requete &= "   INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = TSF_Hote.Etab_Id "
            Requete &= " WHERE Hote_Supprime = False "
            ' The current host is left out so that saving its own unchanged badge is not reported
            ' as a duplicate.
            Requete &= "	  AND Hote_Id <> " & _Hote_Id & " " 'Ne pas tenir compte du courant
            Requete &= "	  AND (Hote_Carte2 = " & Convert.ToTxtBDD(txtCarte3.Text.Trim) & " OR Hote_Carte3 = " & Convert.ToTxtBDD(txtCarte3.Text.Trim)
            ' Hote_Carte is compared without quotes, so that test is added only when the text
            ' parses as a Long. For example "12AB" is checked against Hote_Carte2 and Hote_Carte3
            ' only, while "1234" is checked against all three columns.
            If Long.TryParse(txtCarte3.Text, 0) Then
                Requete &= " OR Hote_Carte = " & txtCarte3.Text
            End If
            Requete &= ")"
            DsCarte = New DataSet
            ' On a query failure the user sees the database message, and the input is treated as
            ' invalid so nothing is saved.
            If Not BDD.ExecuteSelect(Requete, "Carte", DsCarte) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            ' --- Affichage de l'erreur de Carte ---
            If DsCarte.Tables(0).Rows.Count > 0 Then
                ' -- Petit ajout, le controle du focus va dans les deux sens avec cette ligne --
                txtCarte3.Focus()
                _ErrorProviderHote.SetIconAlignment(txtCarte3, ErrorIconAlignment.MiddleRight)
                ' Only the first matching host is named in the message, even if several rows
                ' match.
                _ErrorProviderHote.SetError(txtCarte3, "Ce badge (carte) existe déjà (" & DsCarte.Tables(0).Rows(0).Item("NomPrenom") & ")")
                ToolTipError(_ErrorProviderHote.GetError(txtCarte3), txtCarte3)
                Return False
            End If

            ' The special-card and replacement-card tables are searched with an unquoted number,
            ' so both checks run only for numeric input.
            If Long.TryParse(txtCarte3.Text.Trim(), 0) Then
                'Controle non existance dans table carte speciale
                Requete = "SELECT CarteSpecial_Id "
                Requete &= "FROM ZZZ_CarteSpecial "
                Requete &= "WHERE CarteSpecial_Carte = " & txtCarte3.Text & " "
                DsCarte = New DataSet
                If Not BDD.ExecuteSelect(Requete, "Carte", DsCarte) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
                ' --- Affichage de l'erreur de Carte ---
                If DsCarte.Tables(0).Rows.Count > 0 Then
                    ' -- Petit ajout, le controle du focus va dans les deux sens avec cette ligne --
                    txtCarte3.Focus()
                    _ErrorProviderHote.SetIconAlignment(txtCarte3, ErrorIconAlignment.MiddleRight)
                    _ErrorProviderHote.SetError(txtCarte3, "Ce badge (carte) existe déjà (Carte spéciale)")
                    ToolTipError(_ErrorProviderHote.GetError(txtCarte3), txtCarte3)
                    Return False
                End If

                'Controle non existance dans carte de remplacement en cours
                Requete = "SELECT CarteRemplace_Id "
                Requete &= "FROM TSF_CarteRemplace "
                Requete &= "WHERE CarteRemplace_Carte = " & txtCarte3.Text & " "
                ' Only replacement cards whose end date is today or later count as in use. A card
                ' whose end date has passed may be reused.
                Requete &= "  AND CarteRemplace_DateFin >= " & Convert.ToDateBDD(Date.Today)
                DsCarte = New DataSet
                If Not BDD.ExecuteSelect(Requete, "Carte", DsCarte) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
                ' --- Affichage de l'erreur de Carte ---
                If DsCarte.Tables(0).Rows.Count > 0 Then
                    ' -- Petit ajout, le controle du focus va dans les deux sens avec cette ligne --
                    txtCarte3.Focus()
                    _ErrorProviderHote.SetIconAlignment(txtCarte3, ErrorIconAlignment.MiddleRight)
                    _ErrorProviderHote.SetError(txtCarte3, "Ce badge (carte) existe déjà (carte de remplacement)")
                    ToolTipError(_ErrorProviderHote.GetError(txtCarte3), txtCarte3)
                    Return False
                End If
            End If
        End If

        Return True
    End Function
#End Region

#Region "Profil et accès hôte"
    ''' <summary>
    ''' Fills the access checkboxes, the anti-time-back checkbox and the third badge for _Hote_Id.
    ''' When the host has no profile row, all three access boxes are cleared, chkAntiTimeBack is
    ''' checked, and HoteProfil_Id is left unchanged.
    ''' </summary>
    Private Sub SelectProfilAcces()
        Dim Requete As String
        Dim DsProfilAcces As DataSet
        Dim DrProfilAcces As DataRow
        Dim DsBorneIP As DataSet

        ' The wait cursor is reset at the end on every path, including error paths, because no
        ' branch leaves the method early.
        Cursor.Current = Curseur(Curseurs.Attente)

        Requete = "SELECT HoteProfil_Id, HoteProfil_Acces, Disable_AntiTimeBack"
        Requete &= " FROM TSF_HoteProfil"
        Requete &= " WHERE Hote_Id = " & _Hote_Id
        DsProfilAcces = New DataSet
        If Not BDD.ExecuteSelect(Requete, "Liste", DsProfilAcces) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If DsProfilAcces.Tables(0).Rows.Count = 0 Then
                chkHoteProfilAcces1.Checked = False
                chkHoteProfilAcces2.Checked = False
                chkHoteProfilAcces3.Checked = False
                chkAntiTimeBack.Checked = True
            Else
                DrProfilAcces = DsProfilAcces.Tables(0).Rows(0)
                ' Kept in a field because UpdateProfilAcces updates TSF_HoteProfil by this id, not
                ' by host id.
                HoteProfil_Id = DrProfilAcces.Item("HoteProfil_Id")

                If IsDBNull(DrProfilAcces.Item("HoteProfil_Acces")) Then
                    chkHoteProfilAcces1.Checked = False
                    chkHoteProfilAcces2.Checked = False
                    chkHoteProfilAcces3.Checked = False
                Else
                    ' HoteProfil_Acces is a bit field written by HoteProfilAcces with weights 1, 2
                    ' and 4, and each checkbox reads its own flag from it.
                    chkHoteProfilAcces1.Checked = Convert.IsBitTrue(DrProfilAcces.Item("HoteProfil_Acces"), 1)
                    chkHoteProfilAcces2.Checked = Convert.IsBitTrue(DrProfilAcces.Item("HoteProfil_Acces"), 2)
                    chkHoteProfilAcces3.Checked = Convert.IsBitTrue(DrProfilAcces.Item("HoteProfil_Acces"), 3)
                End If

                ' A NULL Disable_AntiTimeBack is shown as checked, the same default used when no
                ' profile row exists.
                If IsDBNull(DrProfilAcces.Item("Disable_AntiTimeBack")) Then
                    chkAntiTimeBack.Checked = True
                Else
                    chkAntiTimeBack.Checked = DrProfilAcces.Item("Disable_AntiTimeBack")
                End If
            End If

            Requete = "SELECT Borne_Id"
            Requete &= " FROM TSF_Borne"
            ' The anti-time-back option is shown only when at least one terminal of the
            ' TSmartTheque application has a non-empty IP address.
            Requete &= " WHERE Appli_Id = " & VELRELIA.Global.Applications.TSmartTheque
            Requete &= " AND Borne_IpAddress <> '';"
            DsBorneIP = New DataSet
            If Not BDD.ExecuteSelect(Requete, "BornesIp", DsBorneIP) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                chkAntiTimeBack.Visible = DsBorneIP.Tables(0).Rows.Count > 0

                Requete = "SELECT Hote_Carte3 "
                Requete &= "FROM TSF_Hote "
                Requete &= "WHERE Hote_Id = " & _Hote_Id & " "
                ' Reuses DsProfilAcces, adding a "Carte3" table next to "Liste". This is why the
                ' table is read by name here and not by index 0.
                If Not BDD.ExecuteSelect(Requete, "Carte3", DsProfilAcces) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ElseIf DsProfilAcces.Tables("Carte3").Rows.Count = 0 Then
                    txtCarte3.Text = ""
                Else
                    ' A NULL Hote_Carte3 is shown as an empty text box.
                    txtCarte3.Text = Convert.SiDbNull(DsProfilAcces.Tables("Carte3").Rows(0).Item("Hote_Carte3"), Convert.RetourDbNull.ChaineVide)
                End If
            End If
        End If

        Cursor.Current = Curseur(Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Writes the access bits and the third badge in one transaction. The commit is reached only
    ''' after both UPDATE statements succeed, and the connection is closed only after a successful
    ''' commit. The first failure stops the sequence and shows the database message.
    ''' </summary>
    Private Sub UpdateProfilAcces()
        Dim Requete As String

        Cursor.Current = Curseur(Curseurs.Attente)

        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Requete = "UPDATE TSF_HoteProfil "
            Requete &= " SET "
            Requete &= "	HoteProfil_Acces = " & HoteProfilAcces()
            ' Disable_AntiTimeBack is written only while the checkbox is visible. When it is
            ' hidden, the stored value is kept instead of being overwritten by the checkbox's
            ' default state.
            If chkAntiTimeBack.Visible Then
                Requete &= ", Disable_AntiTimeBack = " & chkAntiTimeBack.Checked
            End If
            Requete &= " WHERE HoteProfil_Id = " & HoteProfil_Id & " "
            If Not BDD.ExecuteUpdate(Requete, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' Writes the trimmed text box value as text. Run IsSaisieValideAccesConfiguration
                ' first so that a badge already in use is refused.
                Requete = "UPDATE TSF_Hote "
                Requete &= "SET "
                Requete &= "	Hote_Carte3 = " & Convert.ToTxtBDD(txtCarte3.Text.Trim) & " "
                Requete &= "WHERE Hote_Id = " & _Hote_Id & " "
                If Not BDD.ExecuteUpdate(Requete, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ElseIf Not BDD.CommitTransaction(False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ElseIf Not BDD.Close() Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        End If

        Cursor.Current = Curseur(Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Packs the three checkboxes into bit weights 1, 2 and 4. For example, boxes 1 and 3 checked
    ''' give 1 + 4 = 5, all three give 7, and none gives 0, because Resultat starts at zero.
    ''' </summary>
    Private Function HoteProfilAcces() As Integer
        Dim Resultat As Integer

        If chkHoteProfilAcces1.Checked Then
            Resultat += 1
        End If
        If chkHoteProfilAcces2.Checked Then
            Resultat += 2
        End If
        If chkHoteProfilAcces3.Checked Then
            Resultat += 4
        End If

        Return Resultat
    End Function
#End Region

#Region "Affichage des accès"
    ''' <summary>
    ''' Applies the history right, loads the history, then adjusts the valid and refused filters for
    ''' the establishment. When _Etab_Id is not positive, the filter checkboxes are left as they
    ''' are.
    ''' </summary>
    Private Sub ChargeTabPageHistorique()
        VELRELIA.Global.Autorisation.AccesTab(VELRELIA.Global.Droit.TSF_Hote_Acces_Historique, tabAcces.Tabs("Historique"))
        BoutonsAccesHistorique.AccesBoutons(VELRELIA.Global.Droit.TSF_Hote_Acces_Historique)
        SelectAccesHistorique()
        If _Etab_Id > 0 Then
            ' The valid and refused filters are offered only when the establishment's
            ' configuration saves attempts (EtabConfig_Save_Tentative).
            chkAccesPassageValide.Visible = ListEtabConfig(_Etab_Id).EtabConfig_Save_Tentative
            chkAccesPassageRefuse.Visible = chkAccesPassageValide.Visible
            If chkAccesPassageValide.Visible = False Then
                If chkAccesPassageValide.Checked = False Then
                    ' Detaching the handler while forcing the value keeps the change from running
                    ' chkAccesPassageValide_CheckedChanged. The handler is attached again right
                    ' after.
                    RemoveHandler chkAccesPassageValide.CheckedChanged, AddressOf chkAccesPassageValide_CheckedChanged
                    chkAccesPassageValide.Checked = True
                    AddHandler chkAccesPassageValide.CheckedChanged, AddressOf chkAccesPassageValide_CheckedChanged
                End If
                If chkAccesPassageRefuse.Checked = True Then
                    ' Same detach and reattach, so that clearing the refused filter does not run
                    ' its CheckedChanged handler.
                    RemoveHandler chkAccesPassageRefuse.CheckedChanged, AddressOf chkAccesPassageRefuse_CheckedChanged
                    chkAccesPassageRefuse.Checked = False
                    AddHandler chkAccesPassageRefuse.CheckedChanged, AddressOf chkAccesPassageRefuse_CheckedChanged
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads a parent table of distinct passage serial numbers per day and a child table of each
    ''' passage, both for the host and date range. It links them on the day string and binds them to
    ''' the grid as two bands.
    ''' </summary>
    Private Sub SelectAccesHistorique()
        Dim DR As DataRelation
        Dim Ds As New DataSet
        Dim Requete As String

        Cursor.Current = Curseur(Curseurs.Attente)

        ' The day is formatted as a 'DD/MM/YY' string. The same format is used in the child query
        ' so that the DataRelation can match parent and child rows on equal text.
        Requete = "SELECT	TO_CHAR(Passage_Date_Heure, 'DD/MM/YY') AS Jour, "
        Requete &= "	COUNT(DISTINCT Passage_Num_Serie) AS Total_Jour "
        Requete &= "FROM ACC_Passage "
        Requete &= "WHERE Hote_Id = " & _Hote_Id & " "
        Requete &= "	AND Passage_Date_Heure >= " & Convert.ToDateBDD(dtAccesHisto.DateDebut.ToShortDateString) & " "
        ' The end bound is the day after DateFin, taken with "<", so every passage of the last
        ' selected day is included up to midnight.
        Requete &= "	AND Passage_Date_Heure < " & Convert.ToDateBDD(dtAccesHisto.DateFin.AddDays(1).ToShortDateString) & " "
        ' Both filters checked accepts every non-null Passage_Refus. Neither checked builds a
        ' condition that can never be true, so no rows are returned and the grid is empty.
        If chkAccesPassageRefuse.Checked = True And chkAccesPassageValide.Checked = True Then
            Requete &= "	AND (NOT Passage_Refus "
            Requete &= "		OR Passage_Refus) "
        ElseIf chkAccesPassageRefuse.Checked = False And chkAccesPassageValide.Checked = False Then
            Requete &= "	AND (NOT Passage_Refus "
            Requete &= "		AND Passage_Refus) "
        ElseIf chkAccesPassageRefuse.Checked = True And chkAccesPassageValide.Checked = False Then
            Requete &= "	AND Passage_Refus "
        ElseIf chkAccesPassageRefuse.Checked = False And chkAccesPassageValide.Checked = True Then
            Requete &= "	AND NOT Passage_Refus "
        End If
        Requete &= "GROUP BY Jour "
        Requete &= "ORDER BY Jour "
        If Not BDD.ExecuteSelect(Requete, "Jour", Ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Requete = "SELECT TO_CHAR(ACC_Passage.Passage_Date_Heure, 'DD/MM/YY') AS Jour, "
            Requete &= "	TO_CHAR(ACC_Passage.Passage_Date_Heure, 'HH24:MI:SS') AS Heure, "
            Requete &= "	ACC_Passage.Passage_Remote, ACC_Passage.Passage_Refus, ACC_Passage.Passage_Num_Serie, "
            Requete &= "	ACC_Lecteur.Lecteur_Lib, ACC_Lecteur.Lecteur_Id, Lecteur_Type, ACC_Passage.Hote_Id,"
            ' Journal_Mnt_Debit is divided by 100 and formatted with two decimals, so a stored
            ' 1250 is shown as 12 with 50 after the decimal separator.
            Requete &= "   TO_CHAR(FLOAT8(Journal_Mnt_Debit)/100, '9990D99') AS Prix "
            Requete &= "FROM ACC_Passage "
            Requete &= "	INNER JOIN ACC_Lecteur ON ACC_Passage.Lecteur_Id = ACC_Lecteur.Lecteur_Id "
            ' The LEFT JOIN keeps passages that have no journal line, and it uses only journal
            ' lines that carry a debit amount.
            Requete &= "	LEFT JOIN TSC_Journal ON ACC_Passage.Passage_Num_Serie = TSC_Journal.Journal_Num_Serie AND Journal_Mnt_Debit IS NOT Null "
            Requete &= "WHERE ACC_Passage.Hote_Id = " & _Hote_Id & " "
            Requete &= "	AND ACC_Passage.Passage_Date_Heure >= " & Convert.ToDateBDD(dtAccesHisto.DateDebut.ToShortDateString) & " "
            Requete &= "	AND ACC_Passage.Passage_Date_Heure < " & Convert.ToDateBDD(dtAccesHisto.DateFin.AddDays(1).ToShortDateString) & " "
            If chkAccesPassageRefuse.Checked = True And chkAccesPassageValide.Checked = True Then
                Requete &= "	AND (NOT ACC_Passage.Passage_Refus "
                Requete &= "		OR ACC_Passage.Passage_Refus) "
            ElseIf chkAccesPassageRefuse.Checked = False And chkAccesPassageValide.Checked = False Then
                Requete &= "	AND (NOT Passage_Refus "
                Requete &= "		AND ACC_Passage.Passage_Refus) "
            ElseIf chkAccesPassageRefuse.Checked = True And chkAccesPassageValide.Checked = False Then
                Requete &= "	AND ACC_Passage.Passage_Refus "
            ElseIf chkAccesPassageRefuse.Checked = False And chkAccesPassageValide.Checked = True Then
                Requete &= "	AND NOT ACC_Passage.Passage_Refus "
            End If
            ' Keeps a passage when no journal line matched, or when the matched line is a day sale
            ' (VenteJournee) for the same host. This filter decides which prices appear and which
            ' passages are kept.
            Requete &= " AND (TSC_Journal.Hote_Id Is Null "
            Requete &= " OR (TSC_Journal.Hote_Id Is Not Null AND Journal_Acte = " & VELRELIA.Global.TypeActe.VenteJournee
            Requete &= " AND ACC_Passage.Hote_Id = TSC_Journal.Hote_Id)) "
            Requete &= "	ORDER BY Jour, Heure, Hote_Id "
            If Not BDD.ExecuteSelect(Requete, "Passage", Ds) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' The relation gives the grid its second band, which ModifGridAccesHistorique
                ' reads as Bands(1). It fails if a child day has no matching parent day, but both
                ' queries use the same filters, so they stay consistent.
                DR = New DataRelation("relA", Ds.Tables("Jour").Columns("Jour"), Ds.Tables("Passage").Columns("Jour"))
                Ds.Relations.Add(DR)

                grdAccesHistorique.BeginUpdate()
                grdAccesHistorique.DataSource = Ds
                grdAccesHistorique.DataBind()
                ModifGridAccesHistorique()
                grdAccesHistorique.EndUpdate()

                ' Deletion is enabled only when the grid shows at least one day.
                If grdAccesHistorique.Rows.Count = 0 Then
                    BoutonsAccesHistorique.Suppression = False
                Else
                    BoutonsAccesHistorique.Suppression = True
                End If
            End If
        End If

        Cursor.Current = Curseur(Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Formats the two bands after binding. It must run after DataBind, because it needs both bands
    ''' and adds unbound image columns whose cells it fills from the hidden Passage_Remote and
    ''' Passage_Refus values.
    ''' </summary>
    Private Sub ModifGridAccesHistorique()
        Dim BJour As UltraWinGrid.UltraGridBand = grdAccesHistorique.Bands(0)
        Dim BPassage As UltraWinGrid.UltraGridBand = grdAccesHistorique.Bands(1)
        Dim ugcColonne As UltraWinGrid.UltraGridColumn
        Dim ugrParent As UltraWinGrid.UltraGridRow
        Dim ugrEnfant As UltraWinGrid.UltraGridRow

        ' -- Libellé de la grille --
        BJour.Reset()
        BPassage.Reset()
        For Each ugcColonne In BJour.Columns
            ' Header captions come from resources keyed as "TS_HoteAcces." plus the column key.
            ugcColonne.Header.Caption = rmLibelle.GetString("TS_HoteAcces." & ugcColonne.Key)
        Next
        For Each ugcColonne In BPassage.Columns
            ugcColonne.Header.Caption = rmLibelle.GetString("TS_HoteAcces." & ugcColonne.Key)
        Next
        ' -- Propriétés visibles --
        BPassage.Columns("Hote_Id").Hidden = True
        BPassage.Columns("Jour").Hidden = True
        BPassage.Columns("Passage_Num_Serie").Hidden = True
        BPassage.Columns("Passage_Remote").Hidden = True
        BPassage.Columns("Passage_Refus").Hidden = True
        BPassage.Columns("Lecteur_Id").Hidden = True
        BPassage.Columns("Lecteur_Type").Hidden = True

        ' Prix is hidden only when the UseAccesPeage parameter is exactly the string "False". Any
        ' other value leaves the price column visible.
        If ListParametre.Item("UseAccesPeage").Parametre_Valeur = "False" Then
            BPassage.Columns("Prix").Hidden = True
        End If


        ' -- Propriétés de Largeur --
        grdAccesHistorique.AllowColSizing = UltraWinGrid.AllowColSizing.Synchronized
        BJour.Columns("Jour").Width = 65
        BJour.Columns("Total_Jour").Width = 85
        BPassage.Columns("Heure").Width = 75
        BPassage.Columns("Lecteur_Lib").Width = 135
        BPassage.Columns("Prix").Width = 55

        ' -- Propriétés d'alignement --
        BJour.Columns("Total_Jour").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        BPassage.Columns("Prix").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        ' -- Propriétés ajoutées --
        ' -- Accès manuel --
        BPassage.Columns.Add("Acces_Manuel", rmLibelle.GetString("TS_HoteAcces.passage_remote"))
        BPassage.Columns("Acces_Manuel").DataType = GetType(Byte())
        BPassage.Columns("Acces_Manuel").Width = 55
        BPassage.Columns("Acces_Manuel").CellAppearance.ImageHAlign = Infragistics.Win.HAlign.Center
        BPassage.Columns("Acces_Manuel").CellAppearance.ImageVAlign = Infragistics.Win.VAlign.Middle
        BPassage.Columns("Acces_Manuel").Header.VisiblePosition = 2
        BPassage.Columns("Acces_Manuel").Editor = New Infragistics.Win.EmbeddableImageRenderer
        ' -- Accès refusé --
        BPassage.Columns.Add("Acces_Refuse", rmLibelle.GetString("TS_HoteAcces.passage_refus"))
        BPassage.Columns("Acces_Refuse").DataType = GetType(Byte())
        BPassage.Columns("Acces_Refuse").Width = 55
        BPassage.Columns("Acces_Refuse").CellAppearance.ImageHAlign = Infragistics.Win.HAlign.Center
        BPassage.Columns("Acces_Refuse").CellAppearance.ImageVAlign = Infragistics.Win.VAlign.Middle
        BPassage.Columns("Acces_Refuse").Header.VisiblePosition = 3
        BPassage.Columns("Acces_Refuse").Editor = New Infragistics.Win.EmbeddableImageRenderer
        ugrParent = Nothing
        ugrEnfant = Nothing
        ' -- Parcourir toutes les lignes parentes --
        For Each ugrEnfant In grdAccesHistorique.Rows
            ' -- Parcourir toutes les lignes enfant --
            For Each ugrParent In ugrEnfant.ChildBands(0).Rows
                ' A true flag puts an icon in the cell, and a false flag puts DBNull so the cell
                ' stays blank.
                If CBool(ugrParent.Cells("Passage_Remote").Value) Then
                    grdAccesHistorique.InsertCellImage(ugrParent.Cells("Acces_Manuel"), Graphisme.Image.GetFromRessource("VELRELIA.Ressources.ok2.gif"))
                Else
                    ugrParent.Cells("Acces_Manuel").Value = DBNull.Value
                End If
                If CBool(ugrParent.Cells("Passage_Refus").Value) Then
                    grdAccesHistorique.InsertCellImage(ugrParent.Cells("Acces_Refuse"), Graphisme.Image.GetFromRessource("VELRELIA.Ressources.annuler.gif"))
                Else
                    ugrParent.Cells("Acces_Refuse").Value = DBNull.Value
                End If
            Next
        Next
        ' Commits the cell values set in the loop to the grid's data.
        grdAccesHistorique.UpdateData()
    End Sub
#End Region

End Class
