' Loads and edits a three-level history of successful meal passages in grdHistoResto. The levels
' are daily totals, totals per usage and day, and one row per passage. SelectHistoSelf runs three
' queries that share the same joins and the same RequeteWhere filter, and stores them in one fresh
' DataSet. InitRelations links those tables as parent and child and adds a small image table, then
' ModifGridHistoSelf formats the bound bands. DeleteSelfPassage deletes the selected passages in
' one transaction, sends host passages to the remote service after the commit, and reloads through
' SelectHistoSelf.
Imports System.Resources
Imports System.Collections.Generic
Imports VELRELIA.Global
Imports VELRELIA.Affichage
Imports VELRELIA.Environnement
Imports VELRELIA.ClientWinSock

Partial Public Class frmSelf
    Inherits VELRELIA.Forms.FormTS

#Region " Windows Form Designer generated code "


#End Region

    ''' <summary>
    ''' Fills the tables Jour, Usage and Hote in that order, and each query runs only if the one
    ''' before it succeeded. The table names passed to ExecuteSelect are the keys that InitRelations
    ''' and the grid bands rely on, so they must stay in step.
    ''' </summary>
    Private Sub SelectHistoSelf()
        Dim DtsvFiltreRepas As New DataSet
        Dim strSelect As String

        ' The cursor is restored at the end of the method after the nested Ifs, so every branch,
        ' including failures, gets the normal cursor back.
        Cursor.Current = Curseur(Curseurs.Attente)

        grdHistoResto.ProgressBar.Visible = True
        grdHistoResto.ProgressBar.Position = 10
        If Not BDD.Open Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            '*** Création jour ***'
            strSelect = "SELECT TO_CHAR(TSC_Journal.Journal_Date_Heure_Action, 'DD/MM/YY') AS Jour, "
            ' COUNT on Journal_Num_Serie counts the passages whose serial is not null for each
            ' formatted day.
            strSelect = strSelect & "	COUNT(TSC_Journal.Journal_Num_Serie) AS Total_Jour "
            strSelect = strSelect & "FROM TSC_Journal "
            strSelect = strSelect & "	INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
            ' The LEFT JOIN keeps passages that have no host row, such as disposable cards, in the
            ' totals.
            strSelect = strSelect & "	LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
            'ajout des filtres
            filterHistorique.CompleteJointureHisto(strSelect)
            ' RequeteWhere is appended right after this bare boolean condition, so any text it
            ' returns has to continue the condition, for example starting with AND.
            strSelect = strSelect & "WHERE TSC_Journal.Journal_Passage_Ok "
            strSelect = strSelect & RequeteWhere()
            ' Grouping and sorting use the Jour alias, the DD/MM/YY text, so each day row is
            ' unique and can act as a relation parent key.
            strSelect = strSelect & "GROUP BY Jour "
            strSelect = strSelect & "ORDER BY Jour "

            ' ExecuteSelect fills the table named "Jour" inside the shared DataSet, and the later
            ' queries add their own tables to the same set.
            If Not BDD.ExecuteSelect(strSelect, "Jour", DtsvFiltreRepas, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                grdHistoResto.ProgressBar.Position = 33

                '*** Creation usage ***'
                strSelect = "SELECT TSC_Journal.Journal_Usage, COUNT(TSC_Journal.Journal_Num_Serie) AS Total_Usage,	"
                ' Jour is selected again here so that a usage row can be matched to its day row
                ' (relA) and serve as half of the composite key for relB.
                strSelect = strSelect & "	TO_CHAR(TSC_Journal.Journal_Date_Heure_Action, 'DD/MM/YY') AS Jour "
                strSelect = strSelect & "FROM TSC_Journal "
                strSelect = strSelect & "	INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
                strSelect = strSelect & "	LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
                'ajout des filtres
                filterHistorique.CompleteJointureHisto(strSelect)
                strSelect = strSelect & "WHERE TSC_Journal.Journal_Passage_Ok "
                strSelect = strSelect & RequeteWhere()
                ' Grouping by usage and day gives one row per pair. For example, 2 usages over 3
                ' days give up to 6 rows, each a child of its day.
                strSelect = strSelect & "GROUP BY TSC_Journal.Journal_Usage, Jour "
                strSelect = strSelect & "ORDER BY TSC_Journal.Journal_Usage "

                If Not BDD.ExecuteSelect(strSelect, "Usage", DtsvFiltreRepas, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    grdHistoResto.ProgressBar.Position = 60

                    '*** Creation hote ***'
                    Dim resto_Pique As Integer = 1024
                    ' When no host exists, COALESCE falls back to the disposable card. Hote_Id
                    ' then takes Jet_Id and the name becomes 'Carte Jetable ' followed by
                    ' Jet_Utilisateur.
                    strSelect = "SELECT COALESCE(TSF_Hote.Hote_Id, TSF_Jet.Jet_Id) AS Hote_Id, COALESCE(Hote_Elenom, 'Carte Jetable ' || TSF_Jet.Jet_Utilisateur) AS Hote_Elenom, Hote_Elepre, "
                    ' The CASE turns the numeric category into the label from rmTypeHote. A null
                    ' category counts as TypeHote.Aucun, and each label is inserted as a quoted
                    ' SQL literal.
                    strSelect = strSelect & "	CASE COALESCE(Hote_EleCom, " & CStr(TypeHote.Aucun) & ") "
                    strSelect = strSelect & "		WHEN " & CStr(TypeHote.Professionnel) & " THEN '" & rmTypeHote.GetString(CStr(TypeHote.Professionnel)) & "' "
                    strSelect = strSelect & "		WHEN " & CStr(TypeHote.Asse) & " THEN '" & rmTypeHote.GetString(CStr(TypeHote.Asse)) & "' "
                    strSelect = strSelect & "		WHEN " & CStr(TypeHote.ASchse) & " THEN '" & rmTypeHote.GetString(CStr(TypeHote.ASchse)) & "' "
                    strSelect = strSelect & "		WHEN " & CStr(TypeHote.Aucun) & " THEN '" & rmTypeHote.GetString(CStr(TypeHote.Aucun)) & "' "
                    strSelect = strSelect & "	END AS Hote_EleCom, "
                    ' The numeric category is kept beside its label so DeleteSelfPassage can
                    ' compare it with TypeHote.Aucun directly.
                    strSelect = strSelect & "   COALESCE(Hote_EleCom, " & CStr(TypeHote.Aucun) & ") AS Hote_EleCom_Num, "
                    strSelect = strSelect & "   COALESCE(TSC_Journal.Division_Divcod,'') as Passage_Division_Lib, TSF_Regime.Regime_Lib, "
                    strSelect = strSelect & "	COALESCE(Hote_Carte, TSF_Jet.Jet_CJ) AS Hote_Carte, "
                    strSelect = strSelect & "	TSC_Journal.Journal_Usage, TSC_Journal.Journal_Piece, "
                    strSelect = strSelect & "	TO_CHAR(TSC_Journal.Journal_Date_Heure_Action, 'DD/MM/YY') AS Jour, "
                    strSelect = strSelect & "	TO_CHAR(TSC_Journal.Journal_Date_Heure_Action, 'HH24:MI:SS') AS Heure, "
                    ' Shows the terminal as its formatted number followed by its name from
                    ' TSF_Borne. An empty name yields Null, so the outer COALESCE falls back to
                    ' the raw terminal number cast to text.
                    strSelect = strSelect & "   COALESCE((SELECT CASE WHEN Borne_Lib = '' THEN Null ELSE (to_char(Borne_Num,'0-') || Borne_Lib) END As Borne_Lib"
                    strSelect = strSelect & "       FROM TSF_Borne WHERE Appli_Id = " & CStr(Appli.Resto)
                    strSelect = strSelect & "           AND Borne_Num = jr.JournalResto_Borne), jr.JournalResto_Borne::varchar(20)) As JournalResto_Borne,"
                    strSelect = strSelect & "	TSC_Journal.Journal_Num_Serie, TSC_Journal.Journal_Anomalie, "

                    strSelect = strSelect & " CASE "
                    ' Passage_Reserv is False when the 1024 bit is set in Journal_Anomalie. For
                    ' example, 1030 & 1024 = 1024 gives False, while 6 & 1024 = 0 gives True.
                    ' Because of the ELSE, the value is never null, which relC needs.
                    strSelect = strSelect & "   WHEN  Journal_Anomalie & " & CStr(resto_Pique) & " = " & CStr(resto_Pique) & " THEN False "
                    strSelect = strSelect & "   ELSE True"
                    strSelect = strSelect & " END AS Passage_Reserv "

                    strSelect = strSelect & " FROM TSC_Journal "
                    ' The alias jr is required because the terminal subquery above refers to
                    ' jr.JournalResto_Borne.
                    strSelect = strSelect & "	INNER JOIN TSC_JournalResto As jr ON TSC_Journal.Journal_Id = jr.Journal_Id "
                    strSelect = strSelect & "	LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
                    strSelect = strSelect & "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
                    strSelect = strSelect & "	LEFT JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
                    strSelect = strSelect & "	LEFT JOIN TSF_Jet ON TSF_Jet.Jet_Id = TSC_Journal.Jet_Id "
                    strSelect = strSelect & "   LEFT JOIN TSF_Regime ON TSF_Regime.Regime_Id = TSC_Journal.Regime_Id "
                    'ajout des filtres
                    filterHistorique.CompleteJointureHisto(strSelect)
                    strSelect = strSelect & " WHERE TSC_Journal.Journal_Passage_Ok "
                    strSelect = strSelect & RequeteWhere()
                    ' There is no GROUP BY, so the Hote table holds one row per passage, and these
                    ' are the rows the user selects for deletion.
                    strSelect = strSelect & " ORDER BY Hote_Elenom, Hote_Elepre"

                    ' The connection is closed only after the third query succeeds, and the grid
                    ' is bound only after that close succeeds.
                    If Not BDD.ExecuteSelect(strSelect, "Hote", DtsvFiltreRepas, False) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ElseIf Not BDD.Close Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        grdHistoResto.ProgressBar.Position = 90

                        '***Remplissage grille ***'
                        InitRelations(DtsvFiltreRepas)
                        ' The relations must exist before DataSource is set so the grid builds
                        ' nested bands. BeginUpdate holds back painting until EndUpdate after
                        ' formatting.
                        grdHistoResto.BeginUpdate()
                        grdHistoResto.DataSource = DtsvFiltreRepas
                        grdHistoResto.DataBind()
                        ' Bands 0 and 1 go back to their default layout before ModifGridHistoSelf
                        ' applies captions, widths and hidden columns again.
                        grdHistoResto.Bands(0).Reset()
                        grdHistoResto.Bands(1).Reset()

                        ModifGridHistoSelf()

                        grdHistoResto.ProgressBar.Position = 100
                        grdHistoResto.ProgressBar.Visible = False

                        grdHistoResto.EndUpdate()
                    End If
                End If
            End If
        End If

        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Builds the hierarchy Jour to Usage on Jour (relA) and Usage to Hote on the pair
    ''' (Journal_Usage, Jour) (relB). Both parent keys are unique because the queries grouped on
    ''' them, and the shared filter gives every child a parent. The relation names are fixed, so the
    ''' method needs the fresh DataSet that SelectHistoSelf creates on each call.
    ''' </summary>
    Private Sub InitRelations(ByVal ds As DataSet)
        Dim dtrRelation As DataRelation
        Dim colGrid0 As DataColumn
        Dim colGrid1 As DataColumn

        '*** Création des relation ***'
        dtrRelation = New DataRelation("relA", ds.Tables("Jour").Columns("Jour"), ds.Tables("Usage").Columns("Jour"))
        ds.Relations.Add(dtrRelation)

        colGrid0 = ds.Tables("Usage").Columns("Jour")
        colGrid1 = ds.Tables("Hote").Columns("Jour")
        dtrRelation = New DataRelation("relB", New DataColumn() {ds.Tables("Usage").Columns("Journal_Usage"), colGrid0}, New DataColumn() {ds.Tables("Hote").Columns("Journal_Usage"), colGrid1})
        ds.Relations.Add(dtrRelation)

        ' ImageConverter turns the resource image into a byte array, the type of the colImage
        ' column.
        Dim objConvertirImg As ImageConverter = New ImageConverter
        Dim objImg As Image = Graphisme.Image.GetFromRessource("VELRELIA.Ressources.annuler.gif")
        Dim rw As DataRow

        'pour éliminer les ? de la 3ème colonne'
        ds.Tables.Add("Image")

        'création table image
        ds.Tables("Image").Columns.Add("colImage", GetType(Byte()))
        ' Passage_Ok is the parent key for relC. The table holds exactly two rows, False and True,
        ' so the key is unique.
        ds.Tables("Image").Columns.Add("Passage_Ok", GetType(Boolean))

        'ajoute une ligne contenant une image
        rw = ds.Tables("Image").NewRow
        ' The False row carries the image, so passages whose Passage_Reserv is False, that is with
        ' the 1024 bit set, show it.
        rw(0) = objConvertirImg.ConvertTo(objImg, GetType(Byte()))
        rw(1) = False
        ds.Tables("Image").Rows.Add(rw)

        'ajoute une ligne sans image
        rw = ds.Tables("Image").NewRow
        ' The True row has no image, so passages with the bit clear show an empty cell.
        rw(0) = Nothing
        rw(1) = True
        ds.Tables("Image").Rows.Add(rw)

        'création de la relation entre la table hote et la table image'
        dtrRelation = New DataRelation("relC", ds.Tables("Image").Columns("Passage_Ok"), ds.Tables("Hote").Columns("Passage_Reserv"))
        ' Every Passage_Reserv value is True or False and both have a parent row, so every Hote
        ' row matches. The expression column added next reads colImage through this relation and
        ' is stored as a computed Byte() column.
        ds.Relations.Add(dtrRelation)

        'création de la colonne image rattachée à la relation'
        ds.Tables("Hote").Columns.Add("RepasNonReserve", GetType(Byte()), "Parent(relC).colImage")
    End Sub

    ''' <summary>
    ''' Assumes band 0 is days, band 1 is usages and band 2 is passages, as built by the relations.
    ''' A different relation order would move the columns to other bands.
    ''' </summary>
    Private Sub ModifGridHistoSelf()
        Dim bandJour As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim bandUsage As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim bandHote As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn

        bandJour = grdHistoResto.Bands(0)
        bandUsage = grdHistoResto.Bands(1)
        bandHote = grdHistoResto.Bands(2)

        For Each bandCurrant As Infragistics.Win.UltraWinGrid.UltraGridBand In grdHistoResto.Bands
            For Each col In bandCurrant.Columns
                ' Each caption comes from rmLibelle under the key form Name, a dot, and the column
                ' key. For the Heure column that is "<Name>.Heure".
                col.Header.Caption = rmLibelle.GetString(Name & "." & col.Key)
            Next
        Next

        ' These columns stay hidden but present, because relations and DeleteSelfPassage read them
        ' through row cells.
        bandUsage.Columns("Jour").Hidden = True
        bandHote.Columns("Jour").Hidden = True
        bandHote.Columns("Journal_Usage").Hidden = True
        bandHote.Columns("Journal_Piece").Hidden = True
        bandHote.Columns("Journal_Num_Serie").Hidden = True
        bandHote.Columns("Journal_Anomalie").Hidden = True
        bandHote.Columns("Hote_Id").Hidden = True
        bandHote.Columns("Hote_EleCom_Num").Hidden = True
        bandHote.Columns("Passage_Reserv").Hidden = True
        ' The image column is shown only when the Appli.Divers module is active.
        bandHote.Columns("RepasNonReserve").Hidden = Not ListAppli(Appli.Divers).IsActivate()

        If chkHistoCafet.Checked Then
            ' Usage codes are displayed through the list for the cafeteria or the restaurant,
            ' depending on chkHistoCafet.
            bandUsage.Columns("Journal_Usage").ValueList = Liste.ListeUsage(Appli.Cafet)
        Else
            bandUsage.Columns("Journal_Usage").ValueList = Liste.ListeUsage(Appli.Resto)
        End If
        bandUsage.Columns("Journal_Usage").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        bandUsage.Columns("Journal_Usage").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        '*** Cadre des cellules ***'
        bandJour.Columns("Total_Jour").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        bandUsage.Columns("Total_Usage").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        bandHote.Columns("Hote_Carte").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        bandHote.Columns("Heure").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        bandHote.Columns("JournalResto_Borne").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center

        'creation colonne image'
        bandHote.Columns("RepasNonReserve").Width = 90
        ' EmbeddableImageRenderer draws the Byte() cell as a picture instead of text.
        bandHote.Columns("RepasNonReserve").Editor = New Infragistics.Win.EmbeddableImageRenderer()
        bandHote.Columns("RepasNonReserve").CellAppearance.ImageHAlign = Infragistics.Win.HAlign.Center
        bandHote.Columns("RepasNonReserve").CellAppearance.ImageVAlign = Infragistics.Win.VAlign.Middle

        '*** Largeur colonne ***'
        grdHistoResto.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free

        '*** Tri colonne ***'
        bandJour.Columns("Jour").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.None

        '*** Largeur Colonne ***'
        bandUsage.Columns("Journal_Usage").Width = 110
        bandHote.Columns("Passage_Division_Lib").Width = 75
        bandHote.Columns("Regime_Lib").Width = 75
        bandHote.Columns("Hote_Carte").Width = 65
        bandHote.Columns("Heure").Width = 100

        '*** Droit de sélection ***'
        grdHistoResto.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        ' The whole grid allows single selection, but the passage band allows extended selection,
        ' so several passages can be picked for deletion.
        bandHote.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended

        ' UpdateData commits any pending cell edit to the DataSet after the layout changes.
        grdHistoResto.UpdateData()
        grdHistoResto.Pyjama()
    End Sub

    ''' <summary>
    ''' Joins the Journal_Num_Serie text of the selected rows into a comma list, such as "12,15,20",
    ''' and returns True when Resto.IsRepasFacture reports them not billed. With no selection it
    ''' returns True without querying.
    ''' </summary>
    Private Function IsSelfPassageSupprimable() As Boolean
        Dim lignes As String = ""
        For Each r As Infragistics.Win.UltraWinGrid.UltraGridRow In grdHistoResto.Selected.Rows
            If lignes.Length > 0 Then
                lignes += ","
            End If
            lignes += r.Cells("Journal_Num_Serie").Text
        Next
        If lignes.Length > 0 Then
            Return Not Resto.IsRepasFacture(lignes)
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Deletes every selected passage inside one transaction. Rows that fail their checks get a red
    ''' report line and set Succes to False, but the other deletions are still committed. The report
    ''' is shown at the end whatever the outcome.
    ''' </summary>
    Private Sub DeleteSelfPassage()
        Dim frmRapport As Forms.frmRapport
        Dim ligne As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim pourcent As Decimal
        Dim clsTSEE As ClientWinSock.Remote
        Dim NumPassagesTSEE As List(Of String)
        Dim NumUsage As List(Of Integer)

        frmRapport = New Forms.frmRapport

        Cursor.Current = Curseur(Curseurs.Attente)

        '*** Initialisation du rapport ***'
        Variables.Rapport.Clear()

        If Not BDD.Open Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf Not BDD.BeginTransaction() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            grdHistoResto.ProgressBar.Position = 0
            grdHistoResto.ProgressBar.Visible = True
            pourcent = 0
            NumPassagesTSEE = New List(Of String)
            ' Each selected row is expected to be a passage row, because the code reads
            ' Hote_EleCom_Num, Jour, Hote_Id and Journal_Num_Serie from its cells.
            For Each ligne In grdHistoResto.Selected.Rows
                'rentrer en base
                'Carte Jetable
                If ligne.Cells("Hote_EleCom_Num").Value = TypeHote.Aucun Then
                    'repas jetable'
                    If Journal.IsModifiable(CType(ligne.Cells("Jour").Value, Date), CType(cboHistoEtab.Value, Integer)) AndAlso Not CarteJetable.IsCarteRecyclee(CType(ligne.Cells("Hote_Id").Value, Integer)) Then
                        ' A row with category Aucun, which COALESCE also gives to disposable
                        ' cards, is deleted only if its day is still modifiable for the chosen
                        ' establishment and the card is not recycled. Hote_Id holds the Jet_Id
                        ' here.
                        Journal.DeletePassage(ligne.Cells("Journal_Num_Serie").Text)
                        'ajout au tableau rapport
                        Variables.Rapport.Add(rmErreur.GetString("SupprPassageRestoOk") & " (" & ligne.Cells("Jour").Text & " - " & ligne.Cells("Hote_EleNom").Text & " n°" & ligne.Cells("Hote_Carte").Text & ")")
                    Else
                        Variables.Rapport.Add(rmErreur.GetString("SupprPassageRestoKo") & " (" & ligne.Cells("Jour").Text & " - " & ligne.Cells("Hote_EleNom").Text & " n°" & ligne.Cells("Hote_Carte").Text & ")", Color.Red)
                        frmRapport.Succes = False
                    End If
                Else
                    ' A host passage only needs a modifiable day. Its serial is recorded for the
                    ' remote deletion after the commit, and the delete also passes the host id and
                    ' Acte.AnnulationPassageResto.
                    If Journal.IsModifiable(CType(ligne.Cells("Jour").Value, Date), CType(cboHistoEtab.Value, Integer)) Then
                        'repas pré-réservé'
                        NumPassagesTSEE.Add(ligne.Cells("Journal_Num_Serie").Text)
                        Journal.DeletePassage(ligne.Cells("Journal_Num_Serie").Text, CType(ligne.Cells("Hote_Id").Text, Integer), Acte.AnnulationPassageResto)
                        Variables.Rapport.Add(rmErreur.GetString("SupprPassageRestoOk") & " (" & ligne.Cells("Jour").Text & " - " & ligne.Cells("Hote_EleNom").Text & " " & ligne.Cells("Hote_ElePre").Text & ")")
                    Else
                        Variables.Rapport.Add(rmErreur.GetString("SupprPassageRestoKo") & " (" & ligne.Cells("Jour").Text & " - " & ligne.Cells("Hote_EleNom").Text & " " & ligne.Cells("Hote_ElePre").Text & ")", Color.Red)
                        frmRapport.Succes = False
                    End If
                End If

                ' Each row adds an equal share of 100. With 3 rows the totals are 33.33, 66.67 and
                ' 100, so the bar reads 33, 67 and 100 and the label reads "33.3%", "66.7%" and
                ' "100.0%".
                pourcent += 100 / grdHistoResto.Selected.Rows.Count
                grdHistoResto.ProgressBar.Position = Convert.ToInt32(pourcent)
                grdHistoResto.ProgressBar.LabelMessage = pourcent.ToString("0.0") + "%"
            Next
            grdHistoResto.ProgressBar.Visible = False

            ' The commit runs once after the loop, and Close is attempted only after a successful
            ' commit.
            If Not BDD.CommitTransaction() Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf Not BDD.Close Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                'savoir réellement si il y a eu une erreur TSEE
                Try
                    Dim strEtab As String = cboHistoEtab.Value
                    'récupére les informations éditeur
                    clsTSEE = New ClientWinSock.Remote(Variables.ConfigGeneral.Nom_PC_Serveur)

                    ' The remote removal runs only after the database commit. It also needs at
                    ' least one host passage, an active module, a non-empty login and password,
                    ' and IsPcClient to return True. A failure is turned into an exception for the
                    ' shared message below, and the database changes stay committed.
                    If (NumPassagesTSEE.Count > 0 AndAlso Variables.ListAppli(Appli.TS_Espace_Num).IsActivate) AndAlso Variables.ListEtabConfig(cboEtab.Value).EtabEspaceNum_Login <> "" AndAlso Variables.ListEtabConfig(cboEtab.Value).EtabEspaceNum_Pwd <> "" AndAlso IsPcClient(Variables.Proxy) Then
                        If Not clsTSEE.SupprimerHistoriquePassage(NumPassagesTSEE, Variables.ListEtabConfig(cboEtab.Value).EtabEspaceNum_Login, Variables.ListEtabConfig(cboEtab.Value).EtabEspaceNum_Pwd, Variables.Proxy, cboEtab.Value) Then
                            Throw New Exception(clsTSEE.ErrorMessage)
                        End If
                    End If

                    ' Only the Journal_Piece of the first selected row is sent, converted to an
                    ' integer. This call can run even when no host passage was collected.
                    If grdHistoResto.Selected.Rows(0).Cells("Journal_Piece").Text <> "" AndAlso Variables.ListAppli(Appli.TS_Espace_Num).IsActivate AndAlso Variables.ListEtabConfig(strEtab).EtabEspaceNum_Login <> "" AndAlso Variables.ListEtabConfig(strEtab).EtabEspaceNum_Pwd <> "" AndAlso IsPcClient(Variables.Proxy) Then
                        NumUsage = New List(Of Integer)
                        NumUsage.Add(Convert.ToInt32(grdHistoResto.Selected.Rows(0).Cells("Journal_Piece").Text))
                        If Not clsTSEE.SupprimerHistoriqueEncaissement(NumUsage, Variables.ListEtabConfig(cboEtab.Value).EtabEspaceNum_Login, Variables.ListEtabConfig(cboEtab.Value).EtabEspaceNum_Pwd, Variables.Proxy, cboEtab.Value) Then
                            Throw New Exception(clsTSEE.ErrorMessage)
                        End If
                    End If
                Catch ex As Exception
                    ' Remote errors are only shown to the user; the grid reload below still
                    ' happens.
                    MessageBox.Show("Modification des passages sur l'espace numérique." & vbCrLf & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

                ' SelectHistoSelf rebuilds the grid from a new DataSet, so the active row is saved
                ' before the reload and restored after it to keep the user's position.
                grdHistoResto.ActiveRowSave()
                SelectHistoSelf()
                grdHistoResto.ActiveRowRestaure()
            End If
        End If

        Cursor.Current = Curseur(Curseurs.Normal)

        ' The report is displayed on every path, including when the database could not be opened,
        ' in which case it stays empty after Clear.
        frmRapport.AfficheRapport(Variables.Rapport.Rtf)
    End Sub

    ''' <summary>
    ''' Empties the grid before the history is loaded again.
    ''' </summary>
    Private Sub InitGridHisto()
        Me.grdHistoResto.Clear()
    End Sub

End Class
