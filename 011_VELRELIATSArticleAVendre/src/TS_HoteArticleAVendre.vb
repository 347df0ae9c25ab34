' Shows a host's history of article sales, lets the user add and delete sales, and prints the
' history or a cash receipt. On load the period picker is set to the current month and the tab and
' period handlers are wired. Selecting a tab that is not marked loaded goes through
' ChargeArticleAVendre, and a period change goes straight to SelectArticleAVendreHistorique. That
' method queries the database into a three-level DataSet (day, sale, article lines) bound to the
' grid. The Add button runs frmHoteConso and then InsertConsoArticle, which writes the sales and
' an optional payment in one transaction. The Delete button confirms and then calls
' DeleteConsoArticle, and after each load the balance box is refreshed from the default credit
' account.
Imports System.Windows.Forms
Imports System.Data
Imports System.Drawing
Imports System.IO
Imports VELRELIA.Forms
Imports VELRELIA.Affichage
Imports VELRELIA.Global
Imports VELRELIA.Conversion
Imports VELRELIA.Crystal
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolTip
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports VELRELIA.ControlsLook
Imports VELRELIA.Environnement

''' <summary>
''' Each tab's Tag works as a loaded flag: ChargeArticleAVendre sets it True on the selected tab and
''' ResetTab sets every tab back to False, so the next selection of that tab reloads it.
''' </summary>
Public Class TS_HoteArticleAVendre
    Inherits System.Windows.Forms.UserControl

#Region " Properties "
    ''' <summary>
    ''' Auto-implemented properties; the code reads their backing fields (_Etab_Id, _Hote_Id, ...)
    ''' directly. The host and establishment must be set before any load, since the queries, the
    ''' balance and the dialogs use them.
    ''' </summary>
    Public Property Etab_Id() As Integer
    ''' <summary>
    ''' Passed with the establishment to GetCompteArticleAVendre to find the default credit and
    ''' debit accounts used for the sale and the balance.
    ''' </summary>
    Public Property Hote_EleCom() As TypeHote
    Public Property Hote_Id() As Integer
    ''' <summary>
    ''' When True, ValideControlArticleAVendre disables the history buttons while the Historique tab
    ''' is selected.
    ''' </summary>
    Public Property Hote_Fiche_Bloque() As Boolean
    ''' <summary>
    ''' Passed unchanged to SaveConsoArticleAVendre for each sale written.
    ''' </summary>
    Public Property Hote_Mode() As Mode

    ''' <summary>
    ''' Column captions are looked up by "TS_HoteArticleAVendre." followed by the column key, for
    ''' every band of the history grid.
    ''' </summary>
    Private rmLibelle As New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSArticleAVendre", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Dialog texts; some hold the [NBJOUR] or [NBCONSO] placeholders that the delete code replaces
    ''' with the selection count.
    ''' </summary>
    Private rmMessage As New Resources.ResourceManager("VELRELIA.Ressources.Message_TSArticleAVendre", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Source of the SupprConsoArticleOk and SupprConsoArticleKo lines written to the deletion
    ''' report.
    ''' </summary>
    Private rmErreur As New System.Resources.ResourceManager("VELRELIA.Ressources.Rapport", GetType(VELRELIA.Ressources.Ressources).Assembly)
#End Region

#Region " Evènements "
    Public Event ModeSaisieChanged(ByVal Saisie As Boolean)
#End Region

#Region " Chargement du USerControl "
    ''' <summary>
    ''' The print button is hidden in both design and run mode; the period setup and event wiring
    ''' only happen at run time.
    ''' </summary>
    Private Sub TS_HoteArticleAVendre_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If Not Me.DesignMode Then
            ' Initialise la période
            Me.dtArticleAVendreHisto.InitPeriode(TS_Periode.InitDate.MoisEnCours)
            ' Attached only outside design mode, so loading the control in the designer never
            ' triggers a database query.
            AddHandler tabArticleAVendre.SelectedTabChanged, AddressOf tabArticleAVendre_SelectedTabChanged
            AddHandler dtArticleAVendreHisto.ValueChanged, AddressOf dtArticleAVendreHisto_ValueChanged
        End If
        Me.cmdImprimer.Visible = False

    End Sub
#End Region


#Region " Evènements UltraTabControl "
    ''' <summary>
    ''' Cancels closing, dragging and next/previous tab actions, so the user can neither remove nor
    ''' reorder tabs, nor step through them with these actions.
    ''' </summary>
    Private Sub tabArticleAVendre_PerformingAction(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.PerformingActionEventArgs) Handles tabArticleAVendre.PerformingAction
        If e.Action = UltraTabControlAction.TabClose _
          Or e.Action = UltraTabControlAction.ActiveTabDrag _
          Or e.Action = UltraTabControlAction.NextTab _
          Or e.Action = UltraTabControlAction.PreviousTab _
          Then
            e.Cancel = True
        End If
    End Sub

    Private Sub tabArticleAVendre_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs)
        ' Reloads only when the newly selected tab has no Tag or a False Tag; a tab already loaded
        ' keeps its data until ResetTab clears the flags.
        If (Me.tabArticleAVendre.SelectedTab.Tag Is Nothing) Or (Not Me.tabArticleAVendre.SelectedTab.Tag) Then
            ChargeArticleAVendre()
        End If
    End Sub
#End Region


#Region " Evènements Période "
    ''' <summary>
    ''' Reruns the three history queries for the new period; the balance is refreshed at the end of
    ''' that load as well.
    ''' </summary>
    Private Sub dtArticleAVendreHisto_ValueChanged()
        ' Changement de date -> mise à jour de l'historique
        SelectArticleAVendreHistorique()
    End Sub
#End Region

#Region " Evènements Historique "
    Private Sub BoutonsArticleAVendreHistorique_AjouterClick() Handles BoutonsArticleAVendreHistorique.AjouterClick
        ' A CompteHS result stops the add before the sale dialog opens.
        If VerifConfig.VerifLiaisonCompte() = VerifConfig.Result.CompteHS Then
            MessageBox.Show(rmMessage.GetString("TS_HoteArticleAVendre.MsgBoxLiaisonCompteHS"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            BoutonsArticleAVendreHistorique.Cancel = True
            Exit Sub
        End If

        Dim frmArticleAVendre As New frmHoteConso(Nothing)
        frmArticleAVendre.Hote_Id = _Hote_Id
        frmArticleAVendre.Etab_Id = _Etab_Id

        ' Cancel is set True on both paths before the button handler returns.
        BoutonsArticleAVendreHistorique.Cancel = True

        ' On OK the sale is written, then the period is widened to include the sale date so the
        ' new row shows: a period 01/03–31/03 with a sale on 15/02 moves DateDebut to 15/02, a
        ' sale on 05/04 moves DateFin to 05/04.
        If (frmArticleAVendre.ShowDialog() = DialogResult.OK) Then
            ' OK pressé -> ajout de la ligne dans la base et dans l'historique
            Dim JournalPieceEncaiss As Integer = -1
            InsertConsoArticle(frmArticleAVendre.Date_Action, _
                                frmArticleAVendre.Montant, _
                                frmArticleAVendre.Nombre, _
                                frmArticleAVendre.Detail, _
                                frmArticleAVendre.ListeArticles, _
                                frmArticleAVendre.EncaisserEnMemeTemps, _
                                frmArticleAVendre.CompteDebit_Id, _
                                frmArticleAVendre.InfoEncaiss, _
                                JournalPieceEncaiss)

            If frmArticleAVendre.Date_Action < dtArticleAVendreHisto.DateDebut Then
                dtArticleAVendreHisto.DateDebut = frmArticleAVendre.Date_Action
            ElseIf frmArticleAVendre.Date_Action > dtArticleAVendreHisto.DateFin Then
                dtArticleAVendreHisto.DateFin = frmArticleAVendre.Date_Action
            End If
            ChargeArticleAVendre()

            ' A receipt is offered only when the sale was paid at once, using the piece number
            ' returned by the insert.
            If frmArticleAVendre.EncaisserEnMemeTemps AndAlso MessageBox.Show("Voulez-vous imprimer un reçu de cette vente d'articles ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                EncaissImpression(JournalPieceEncaiss)
            End If
        End If

    End Sub

    Private Sub BoutonsArticleAVendreHistorique_SupprimerClick() Handles BoutonsArticleAVendreHistorique.SupprimerClick

        ' Nothing selected: message only, no deletion.
        If Me.grdArticleAVendreHistorique.Selected.Rows.Count <= 0 Then
            ' Aucun élément
            MessageBox.Show(rmMessage.GetString("TS_HoteArticleAVendre.MsgBoxSelectConsoArticle"), Application.ProductName, MessageBoxButtons.OK)
            Exit Sub
        Else
            ' Rows of the article-line band (index 2) cannot be deleted; the test reads the first
            ' selected row.
            If grdArticleAVendreHistorique.Selected.Rows(0).Band.Index > 1 Then
                Exit Sub
            End If
            Dim Msg As String
            ' Message choice: one day row with more than one sale uses the whole-day text, one row
            ' otherwise the single-sale text, several day rows the [NBJOUR] count and several sale
            ' rows the [NBCONSO] count.
            If Me.grdArticleAVendreHistorique.Selected.Rows.Count = 1 Then
                ' For example, one selected day row whose child band holds 3 sales gives the
                ' whole-day message followed by that day's text and " ?".
                If grdArticleAVendreHistorique.Selected.Rows(0).Band.Index = 0 AndAlso grdArticleAVendreHistorique.Selected.Rows(0).ChildBands(0).Rows.Count > 1 Then
                    Msg = rmMessage.GetString("TS_HoteArticleAVendre.MsgBoxSupprNConsoArticleJour")
                    Msg = Msg & grdArticleAVendreHistorique.Selected.Rows(0).Cells("Jour").Text & " ?"
                Else
                    Msg = rmMessage.GetString("TS_HoteArticleAVendre.MsgBoxSuppr1ConsoArticle")
                    Msg = Msg & grdArticleAVendreHistorique.Selected.Rows(0).Cells("Jour").Text & " ?"
                End If
            Else
                If grdArticleAVendreHistorique.Selected.Rows(0).Band.Index = 0 Then
                    Msg = rmMessage.GetString("TS_HoteArticleAVendre.MsgBoxSupprConsoArticle")
                    Msg = Msg.Replace("[NBJOUR]", Me.grdArticleAVendreHistorique.Selected.Rows.Count.ToString)
                Else
                    Msg = rmMessage.GetString("TS_HoteArticleAVendre.MsgBoxSupprNConsoArticle")
                    Msg = Msg.Replace("[NBCONSO]", Me.grdArticleAVendreHistorique.Selected.Rows.Count.ToString)
                End If
            End If
            If MessageBox.Show(Msg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                ' OUI bien sûr
                DeleteConsoArticle()
                ' Lance la MAJ
                Me.grdArticleAVendreHistorique.ActiveRowSave()
                ' The active row is saved before and restored after the reload, since
                ' ChargeArticleAVendre rebinds the grid with a new DataSet.
                ChargeArticleAVendre()
                Me.grdArticleAVendreHistorique.ActiveRowRestaure()
            End If
        End If

    End Sub

#End Region

#Region " Boutons "
    ''' <summary>
    ''' Writes the grid's current DataSet as XML with its schema to &lt;EditionDir&gt;\2701.xml,
    ''' then frmCrystal renders edition 2701 with a title holding the period and the host details.
    ''' </summary>
    Private Sub cmdImprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        ' No DataSource means no history load has succeeded yet.
        If Me.grdArticleAVendreHistorique.DataSource Is Nothing Then
            ' Pas de données
            MessageBox.Show(rmMessage.GetString("frmArticleAVendre.MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Exit Sub
        End If

        Dim dsEdition As DataSet
        Dim NumEdition As Integer
        Dim FileName As String

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)
        FileName = Variables.EditionDir & "\"
        dsEdition = EditionHistoArticleAVendre()
        NumEdition = 2701
        FileName &= NumEdition.ToString & ".xml"

        ' Only Tables(0), the day summary, is checked for rows.
        If dsEdition Is Nothing OrElse dsEdition.Tables(0).Rows.Count = 0 Then
            ' Pas de données
            MessageBox.Show(rmMessage.GetString("frmArticleAVendre.MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        Else
            Try
                ' Any earlier file for this edition number is removed before the new one is
                ' written.
                If File.Exists(FileName) Then
                    File.Delete(FileName)
                End If
                dsEdition.WriteXml(FileName, XmlWriteMode.WriteSchema)

                Dim frmCrys As New frmCrystal
                Dim Titre As String

                Titre = "HISTORIQUE DES PHOTOCOPIES"
                Titre += vbCrLf & "Période du " & dtArticleAVendreHisto.DateDebut.ToShortDateString & " au " & dtArticleAVendreHisto.DateFin.ToShortDateString

                Dim InfoHote As Hashtable = Data.GetHoteInfos(_Hote_Id)
                frmCrys.PrintEtat(NumEdition, _Etab_Id, Titre, InfoHote)
                frmCrys.ShowDialog()
                frmCrys.Dispose()

            Catch Exp As Exception
                MessageBox.Show(Exp.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

            End Try
        End If

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)

    End Sub
#End Region

#Region " Chargement des datas "
    Private Sub ChargeTabPageHistorique()
        ' The consultation right is applied to the tab and the buttons before the history is
        ' reloaded.
        Autorisation.AccesTab(Droit.ArticleVendre_Consultation, tabArticleAVendre.Tabs("Historique"))
        BoutonsArticleAVendreHistorique.AccesBoutons(Droit.ArticleVendre_Consultation)
        SelectArticleAVendreHistorique()
    End Sub

    Private Function EditionHistoArticleAVendre() As DataSet
        ' Returns the DataSet bound to the grid itself, so the print uses exactly the data the
        ' grid shows.
        Return CType(Me.grdArticleAVendreHistorique.DataSource, DataSet)
    End Function

    ''' <summary>
    ''' Runs three queries into one DataSet: days ("Jour"), sales ("Hote") and article lines
    ''' ("Conso"), each limited to this host, the article-sale act and the period. It then relates
    ''' them so the grid shows three levels; if a query fails, the error is shown and the grid keeps
    ''' its previous data.
    ''' </summary>
    Private Sub SelectArticleAVendreHistorique()
        Dim ds As New DataSet
        Dim dr As DataRelation

        Dim Sql As String

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        If Not Variables.BDD.Open Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Sql = "SELECT TO_CHAR(TSC_Journal.Journal_Date_Heure_Action, 'DD/MM/YY') AS Jour, "
            Sql += "	COUNT(DISTINCT TSC_Journal.Journal_Piece) AS Total_Jour "
            Sql += "FROM TSC_Journal "
            Sql += "	LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
            Sql += "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
            ' "WHERE True" lets every filter that follows start with AND.
            Sql += "WHERE True "
            Sql += "	AND TSF_Hote.Hote_Id = " & _Hote_Id & " "
            Sql += "	AND TSC_Journal.Journal_Acte = " & Acte.ConsoArticleAVendre & " "
            Sql += "	AND TSC_Journal.Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(Me.dtArticleAVendreHisto.DateDebut.ToShortDateString) & " "
            ' The end bound is DateFin plus one day with "<", so sales at any hour of the last day
            ' are kept: a period ending 31/03 keeps rows before 01/04 00:00.
            Sql += "	AND TSC_Journal.Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(Me.dtArticleAVendreHisto.DateFin.AddDays(1).ToShortDateString) & " "
            ' Grouping on the "DD/MM/YY" text gives one row per calendar day, with the count of
            ' distinct journal pieces of that day.
            Sql += "GROUP BY Jour "
            Sql += "ORDER BY Jour "

            If Not Variables.BDD.ExecuteSelect(Sql, "Jour", ds, False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' One row per journal entry (a sale), with its count of article rows and its total
                ' price. The summed Conso_Prix_Vente is divided by 100 and formatted with
                ' "9990D99": a sum of 1250 gives 12.50, as text, not as a number. Jour here is the
                ' same text as in the day query, for relA.
                Sql = " " + _
                      " SELECT TSF_Hote.Hote_Id, " + _
                      "	TO_CHAR(TSC_Journal.Journal_Date_Heure_Action, 'DD/MM/YY') AS Jour, " + _
                      "	TO_CHAR(TSC_Journal.Journal_Date_Heure_Action, 'HH24:MI:SS') AS Heure, " + _
                      "   COUNT(Conso_Id) AS NbArticles, " + _
                      "   TO_CHAR(FLOAT4(SUM(ART_Conso.Conso_Prix_Vente)) / 100 , '9990D99') AS TotalConso, " + _
                      "	TSC_Journal.Journal_Piece, " + _
                      "	TSC_Journal.Journal_Num_Serie, " + _
                      "	TSC_Journal.Journal_Id " + _
                      " FROM TSC_Journal " + _
                      "	INNER JOIN ART_Conso ON TSC_Journal.Journal_Id = ART_Conso.Journal_Id " + _
                      "	INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id " + _
                      " WHERE True " + _
                      "	AND TSF_Hote.Hote_Id = " & _Hote_Id & " " + _
                      "	AND TSC_Journal.Journal_Acte = " & Acte.ConsoArticleAVendre & " " + _
                      "	AND TSC_Journal.Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(Me.dtArticleAVendreHisto.DateDebut.ToShortDateString) & " " + _
                      "	AND TSC_Journal.Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(Me.dtArticleAVendreHisto.DateFin.AddDays(1).ToShortDateString) & " " + _
                      " GROUP BY TSF_Hote.Hote_Id, TSC_Journal.Journal_Piece, TSC_Journal.Journal_Num_Serie, TSC_Journal.Journal_Date_Heure_Action, TSC_Journal.Journal_Id " + _
                      " ORDER BY TSC_Journal.Journal_Date_Heure_Action " + _
                      ""

                If Not Variables.BDD.ExecuteSelect(Sql, "Hote", ds, False) Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    ' Article lines of each sale: quantity is the count of ART_Conso rows per
                    ' article and the amount is totalled and formatted like the sale total.
                    Sql = "  SELECT TSC_Journal.Journal_Id, TSC_Journal.Journal_Num_Serie, TSC_Journal.Journal_Piece, " + _
                          "   ART_Conso.Article_Id, ART_Article.Article_Nom, COUNT(Conso_Id) AS Conso_Qte, TO_CHAR(FLOAT4(SUM(ART_Conso.Conso_Prix_Vente)) / 100 , '9990D99') AS Conso_Mnt " + _
                          " FROM ART_Conso " + _
                          "   INNER JOIN ART_Article ON ART_Conso.Article_Id = ART_Article.Article_Id " + _
                          "   INNER JOIN TSC_Journal ON ART_Conso.Journal_Id = TSC_Journal.Journal_Id " + _
                          "	INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id " + _
                          " WHERE True " + _
                          "	AND TSF_Hote.Hote_Id = " & _Hote_Id & " " + _
                          "	AND TSC_Journal.Journal_Acte = " & Acte.ConsoArticleAVendre & " " + _
                          "	AND TSC_Journal.Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(Me.dtArticleAVendreHisto.DateDebut.ToShortDateString) & " " + _
                          "	AND TSC_Journal.Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(Me.dtArticleAVendreHisto.DateFin.AddDays(1).ToShortDateString) & " " + _
                          " GROUP BY TSC_Journal.Journal_Id, TSC_Journal.Journal_Num_Serie, TSC_Journal.Journal_Piece, ART_Conso.Article_Id, ART_Article.Article_Nom " + _
                          " ORDER BY ART_Article.Article_Nom " + _
                          ""

                    If Not Variables.BDD.ExecuteSelect(Sql, "Conso", ds, False) Then
                        MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ElseIf Not Variables.BDD.Close Then
                        MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        ' relA nests sales under their day through the shared "DD/MM/YY" text, and
                        ' relB nests article lines under their sale through Journal_Id. This gives
                        ' bands 0 (days), 1 (sales) and 2 (articles), which the layout and delete
                        ' code index directly.
                        dr = New DataRelation("relA", ds.Tables("Jour").Columns("Jour"), ds.Tables("Hote").Columns("Jour"))
                        ds.Relations.Add(dr)
                        dr = New DataRelation("relB", ds.Tables("Hote").Columns("Journal_Id"), ds.Tables("Conso").Columns("Journal_Id"))
                        ds.Relations.Add(dr)

                        ' BeginUpdate/EndUpdate wrap the rebind and the layout changes so the grid
                        ' is redrawn once.
                        grdArticleAVendreHistorique.BeginUpdate()
                        grdArticleAVendreHistorique.DataSource = ds
                        grdArticleAVendreHistorique.DataBind()
                        ModifGridArticleAVendreHistorique()
                        grdArticleAVendreHistorique.EndUpdate()

                        ' Delete stays enabled only while at least one day row exists.
                        BoutonsArticleAVendreHistorique.Suppression = grdArticleAVendreHistorique.Rows.Count > 0

                        ' Calcul et affichage du solde
                        GetSoldeArticleAVendre()
                    End If
                End If
            End If
        End If

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)

    End Sub

    ''' <summary>
    ''' Sets captions, hidden columns, alignment, widths and selection for the three bands. It
    ''' indexes Bands(0) to Bands(2) and column keys directly, so it must run after a bind that
    ''' created both relations and all query columns.
    ''' </summary>
    Private Sub ModifGridArticleAVendreHistorique()
        Dim bdG1 As UltraGridBand = grdArticleAVendreHistorique.Bands(0)
        Dim bdG2 As UltraGridBand = grdArticleAVendreHistorique.Bands(1)
        Dim bdG3 As UltraGridBand = grdArticleAVendreHistorique.Bands(2)
        Dim bd As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim col As UltraGridColumn


        ' Charge le libelle des colonnes
        For Each bd In grdArticleAVendreHistorique.Bands
            For Each col In bd.Columns
                col.Header.Caption = rmLibelle.GetString("TS_HoteArticleAVendre." & col.Key)
            Next
        Next
        ' Link and id columns are hidden; Journal_Num_Serie stays in the rows because the delete
        ' code reads it from the cells.
        bdG2.Columns("Jour").Hidden = True
        bdG2.Columns("Hote_Id").Hidden = True
        bdG2.Columns("Journal_Id").Hidden = True
        bdG2.Columns("Journal_Num_Serie").Hidden = True
        bdG2.Columns("Journal_Piece").Hidden = True
        bdG3.Columns("Journal_Id").Hidden = True
        bdG3.Columns("Journal_Num_Serie").Hidden = True
        bdG3.Columns("Journal_Piece").Hidden = True
        bdG3.Columns("Article_Id").Hidden = True
        bdG1.Columns("Total_Jour").CellAppearance.TextHAlign = HAlign.Right
        bdG2.Columns("Journal_Piece").CellAppearance.TextHAlign = HAlign.Right
        bdG2.Columns("NbArticles").CellAppearance.TextHAlign = HAlign.Right
        bdG2.Columns("TotalConso").CellAppearance.TextHAlign = HAlign.Right
        bdG3.Columns("Conso_Qte").CellAppearance.TextHAlign = HAlign.Right
        bdG3.Columns("Conso_Mnt").CellAppearance.TextHAlign = HAlign.Right
        For Each col In bdG1.Columns
            col.CellAppearance.TextVAlign = VAlign.Middle
        Next

        grdArticleAVendreHistorique.AllowColSizing = AllowColSizing.Free
        bdG1.Columns("Jour").Width = 75
        bdG1.Columns("Total_Jour").Width = 80
        bdG2.Columns("NbArticles").Width = 70
        bdG2.Columns("TotalConso").Width = 70
        bdG2.Columns("Journal_Piece").Width = 60
        bdG2.Columns("Heure").Width = 60
        bdG3.Columns("Article_Nom").Width = 200
        bdG3.Columns("Conso_Qte").Width = 70
        bdG3.Columns("Conso_Mnt").Width = 70

        ' Days and article lines allow one selected row at a time, while the sale band (1) allows
        ' extended multi-selection.
        grdArticleAVendreHistorique.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        bdG2.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended

        ' Days and times are shown with a descending sort indicator.
        bdG1.Columns("Jour").SortIndicator = SortIndicator.Descending
        bdG2.Columns("Heure").SortIndicator = SortIndicator.Descending

        grdArticleAVendreHistorique.UpdateData()
        grdArticleAVendreHistorique.Pyjama()
    End Sub

    ''' <summary>
    ''' Writes Nombre identical sales, each through SaveConsoArticleAVendre with a fresh
    ''' GetNumSerie() series number, plus at most one cash payment for the whole amount, all in one
    ''' transaction. The first failure stops the loop, skips the payment and rolls everything back.
    ''' JournalPieceEncaiss carries the payment piece number back to the caller.
    ''' </summary>
    Private Sub InsertConsoArticle(ByVal Date_Action As Date, ByVal Montant As Integer, ByVal Nombre As Integer, ByVal Detail As String, ByVal ListeArticles As DataTable, ByVal bEncaisserEnMemeTemps As Boolean, ByVal CompteDebit_Id As Integer, ByVal InfoEncaiss As Journal.DetailEncaiss, ByRef JournalPieceEncaiss As Integer)

        Dim CompteCredit_DefId As Integer
        Dim CompteDebit_DefId As Integer
        ' True only while a transaction is open and not committed; the block at the end uses it to
        ' decide on a rollback.
        Dim TransactBegin As Boolean = False
        Dim bErreur As Boolean = False

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)
        If Not Variables.BDD.Open Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If Not Variables.BDD.BeginTransaction(False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            TransactBegin = True

            ' Récuperation du compte à créditer par défaut
            ArticleAVendre.GetCompteArticleAVendre(_Hote_EleCom, _Etab_Id, CompteCredit_DefId, CompteDebit_DefId)

            Dim iLigne As Integer
            ' For example, Nombre = 3 and Montant = 500 writes three sales of 500 each and one
            ' history event per sale.
            For iLigne = 1 To Nombre

                If ArticleAVendre.SaveConsoArticleAVendre(_Hote_Id, ListeArticles, _
                                                           Montant, Date_Action, _
                                                           _Hote_Mode, CompteCredit_DefId, CompteDebit_DefId, _
                                                           Detail, GetNumSerie(), Nothing) Then

                    ' Evènement dans l'historique
                    Evenement.SetEvenFiche(_Hote_Id, Acte.ConsoArticleAVendre, "Ajout d'une vente d'articles pour le " & Date_Action.ToShortDateString & " (" & AmountToDecimal(Montant) & " " & GetCurrencySymbol() & ")")
                Else
                    ' Problème d'enregistrement
                    MessageBox.Show("Erreur lors de l'ajout d'une vente d'articles pour le " & Date_Action.ToShortDateString & " (" & AmountToDecimal(Montant) & " " & GetCurrencySymbol() & ")", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    bErreur = True
                    ' Earlier sales of this loop are undone by the rollback below, since
                    ' TransactBegin is still True.
                    Exit For
                End If

            Next

            ' Gestion de l'encaissement en même temps
            If Not bErreur AndAlso bEncaisserEnMemeTemps Then

                ' The payment covers all copies: 3 × 500 = 1500, credited to the default credit
                ' account and debited from the account chosen in the dialog.
                Dim MontantTotal As Integer = Montant * Nombre

                Dim LstDetailCredit As New ArrayList
                Dim DetailCredit As New Journal.DetailCredit

                DetailCredit.Compte_Credit_Id = CompteCredit_DefId
                DetailCredit.Mnt_Credit = MontantTotal
                ' Solde_Avant is read after the sales have been saved in this transaction.
                DetailCredit.Solde_Avant = Journal.GetSoldeCompte(CompteCredit_DefId, _Hote_Id)
                DetailCredit.Hote_Id = _Hote_Id

                LstDetailCredit.Add(DetailCredit)

                ' Cash payment (Espece); JournalPieceEncaiss is passed on so the receipt piece
                ' number can come back to the caller.
                If Not Journal.InsertEncaiss(LstDetailCredit, InfoEncaiss, CompteDebit_Id, MontantTotal, Journal.TypeEncaiss.Espece, _Hote_Id, -1, -1, JournalPieceEncaiss, False) Then
                    MessageBox.Show("Erreur lors de l'ajout de l'encaissement (" & AmountToDecimal(MontantTotal) & " " & GetCurrencySymbol() & ")", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    bErreur = True
                End If
            End If

            ' Commit only when no step failed; after a successful commit TransactBegin is cleared
            ' so no rollback runs.
            If Not bErreur Then
                If Not Variables.BDD.CommitTransaction(False) Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    TransactBegin = False
                    If Not Variables.BDD.Close() Then
                        MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If
                End If
            End If
        End If

        ' Reached with TransactBegin still True after a sale failure, a payment failure or a
        ' failed commit.
        If TransactBegin Then
            If Not Variables.BDD.RollbackTransaction(False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            If Not Variables.BDD.Close() Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)

    End Sub

    ''' <summary>
    ''' Deletes the selected rows in one transaction and writes one report line per row: OK, or a
    ''' red KO line when Journal.IsModifiable refuses that day for this establishment. A day row
    ''' (band 0) deletes each sale of its child band by series number, while a sale row deletes only
    ''' itself. The report is shown at the end whatever happened.
    ''' </summary>
    Private Sub DeleteConsoArticle()
        Dim Rapport As New frmRapport
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)
        ' The shared report buffer is emptied first so only this deletion's lines are shown.
        Variables.Rapport.Clear()

        If Not Variables.BDD.Open Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf Not Variables.BDD.BeginTransaction Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Dim grdRow As UltraGridRow
            Dim grdRowChild As UltraGridRow
            Dim strNumSerie As String
            Dim strListNumSerie As String
            For Each grdRow In grdArticleAVendreHistorique.Selected.Rows
                ' The check uses the row's Jour cell, which day rows and sale rows both carry.
                If Journal.IsModifiable(CDate(grdRow.Cells("Jour").Value), _Etab_Id) Then

                    ' Suppression des conso articles
                    strNumSerie = ""
                    strListNumSerie = ""
                    If grdRow.Band.Index = 0 Then
                        ' suppression d'une date entiere de conso
                        For Each grdRowChild In grdRow.ChildBands(0).Rows
                            If strListNumSerie <> "" Then strListNumSerie &= ","
                            strListNumSerie &= grdRowChild.Cells("Journal_Num_Serie").Text

                            ArticleAVendre.DeleteConsoArticleAVendre(grdRowChild.Cells("Journal_Num_Serie").Text, _Hote_Id)
                        Next
                    Else
                        ' Suppression d'une seule conso article
                        ArticleAVendre.DeleteConsoArticleAVendre(grdRow.Cells("Journal_Num_Serie").Text, _Hote_Id)
                    End If

                    Variables.Rapport.Add(rmErreur.GetString("SupprConsoArticleOk") & " (" & grdRow.Cells("Jour").Text & ")")

                Else
                    ' Accès denied
                    Variables.Rapport.Add(rmErreur.GetString("SupprConsoArticleKo") & " (" & grdRow.Cells("Jour").Text & ")", Color.Red)
                    ' Marks the report as partly failed; other rows are still processed.
                    Rapport.Succes = False
                End If
            Next

            ' The commit runs even when some rows were refused; those rows were simply not
            ' deleted.
            If Not Variables.BDD.CommitTransaction Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf Not Variables.BDD.Close() Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)
        Rapport.AfficheRapport(Variables.Rapport.Rtf)

    End Sub

    ''' <summary>
    ''' Shows the host's balance on the default credit account for article sales, converted for
    ''' display by AmountToDecimal.
    ''' </summary>
    Private Sub GetSoldeArticleAVendre()

        Dim CompteCredit_DefId As Integer
        Dim CompteDebit_DefId As Integer

        ' Récuperation du compte à créditer par défaut
        ArticleAVendre.GetCompteArticleAVendre(_Hote_EleCom, _Etab_Id, CompteCredit_DefId, CompteDebit_DefId)

        Me.txtArticleAVendreSolde.Text = Conversion.Convert.AmountToDecimal(Journal.GetSoldeCompte(CompteCredit_DefId, _Hote_Id))

    End Sub

    ''' <summary>
    ''' Prints the receipt for one payment. It finds the Journal_Id of the payment entry with this
    ''' host and piece number and builds the data through Journal.EditionReçuEncaissement. It then
    ''' reads the RTF template named after edition 20041 into the report parameters with the piece
    ''' number, writes the data to 20041.xml and shows it in frmCrystal.
    ''' </summary>
    Private Sub EncaissImpression(ByVal JournalPieceEncaiss As Integer)
        Dim FileName As String
        Dim dsEdition As DataSet = Nothing
        Dim NumEdition As Integer

        Dim dsEncaiss As DataSet
        Dim Sql As String

        FileName = Variables.EditionDir & "\"
        NumEdition = 20041
        dsEncaiss = New DataSet

        ' Récupère le detail de l'encaissement
        Sql = "  SELECT TSC_Journal.Journal_Id "
        Sql &= " FROM TSC_Journal "
        Sql &= "	INNER JOIN TSC_JournalEncaiss ON TSC_Journal.Journal_Id = TSC_JournalEncaiss.Journal_Id "
        Sql &= " WHERE Hote_Id = " & _Hote_Id
        Sql &= "   AND Journal_Piece = " & JournalPieceEncaiss

        If Not Variables.BDD.ExecuteSelect(Sql, "Encaissement", dsEncaiss, False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' No matching payment entry means nothing to print; otherwise the first row's Journal_Id
        ' is used.
        If dsEncaiss.Tables("Encaissement").Rows.Count = 0 Then
            MessageBox.Show("Aucun encaissement n'a été trouvé pour cette vente", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        dsEdition = Journal.EditionReçuEncaissement(CInt(dsEncaiss.Tables("Encaissement").Rows(0)("Journal_Id")), JournalPieceEncaiss, _Hote_Id, Journal.TypeEncaiss.Espece)

        ' The template file is read before the data check below.
        Dim FileRW As New IO.FileRW(FileName & "\" & NumEdition & ".rtf")
        Dim htInfosRtf As New Hashtable
        htInfosRtf.Add("Content_Rtf", FileRW.ReadText)
        htInfosRtf.Add("iNumPiece", JournalPieceEncaiss)

        FileName &= NumEdition.ToString & ".xml"

        If dsEdition Is Nothing OrElse dsEdition.Tables(0).Rows.Count = 0 Then
            ' Pas de données
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Exit Sub
        End If

        Try
            If File.Exists(FileName) Then
                File.Delete(FileName)
            End If
            dsEdition.WriteXml(FileName, XmlWriteMode.WriteSchema)
            Dim frmCrys As New frmCrystal
            ' Establishment 1 and an empty title are passed here, unlike the history print.
            frmCrys.PrintEtat(NumEdition, 1, "", htInfosRtf)
            frmCrys.ShowDialog()
            frmCrys.Dispose()
        Catch Exp As Exception
            MessageBox.Show(Exp.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub
#End Region

#Region " Méthodes "
    ''' <summary>
    ''' With bValue True every tab except the selected one is disabled; False enables them all. When
    ''' Historique is selected, its buttons are enabled unless the host file is locked.
    ''' </summary>
    Public Sub ValideControlArticleAVendre(ByVal bValue As Boolean)
        Dim Tab As Infragistics.Win.UltraWinTabControl.UltraTab
        For Each Tab In tabArticleAVendre.Tabs
            If Tab.Selected Then
                Tab.Enabled = True
            Else
                Tab.Enabled = Not bValue
            End If
        Next

        Select Case tabArticleAVendre.SelectedTab.Key
            Case "Historique"
                BoutonsArticleAVendreHistorique.Enabled = Not _Hote_Fiche_Bloque
        End Select

    End Sub

    ''' <summary>
    ''' Marks the selected tab loaded before loading, refreshes the balance, loads the tab's content
    ''' and re-enables all tabs. On Historique the balance is computed twice, here and at the end of
    ''' the history query.
    ''' </summary>
    Public Sub ChargeArticleAVendre()
        Me.tabArticleAVendre.SelectedTab.Tag = True

        GetSoldeArticleAVendre()

        Select Case tabArticleAVendre.SelectedTab.Key
            Case "Historique"
                ChargeTabPageHistorique()
        End Select

        ValideControlArticleAVendre(False)

    End Sub

    ''' <summary>
    ''' Clears every tab's loaded flag; a tab then reloads on its next selection, or when
    ''' ChargeArticleAVendre is called directly.
    ''' </summary>
    Public Sub ResetTab()
        Dim Tab As Infragistics.Win.UltraWinTabControl.UltraTab
        For Each Tab In Me.tabArticleAVendre.Tabs
            Tab.Tag = False
        Next

    End Sub
#End Region


End Class
