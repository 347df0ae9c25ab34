' Manages the FQE records of frmFQE and the accounting journal lines attached to them.
' SelectEncaissHisto reads the FQE from the first selected row of grdFQE and queries its journal
' lines. It loads them into grdEncaissHisto, and ModifGridEncaissHisto then sets captions,
' visibility, widths, alignment and row colours. DeleteFQE detaches the journal lines and removes
' the FQE inside one transaction, then reloads grdFQE and clears the history grid.
' IsSupprimableFQE tests whether the journal is still modifiable at the FQE date. These methods
' read grdFQE.Selected.Rows(0), so a row must be selected before they run.
Imports VELRELIA.Forms
Imports VELRELIA.Global
Imports VELRELIA.Global.Variables
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Edition
Imports VELRELIA.ControlsLook
Imports VELRELIA.Graphisme
Imports VELRELIA.Config
Partial Public Class frmFQE
    Inherits FormTS

#Region "Déclaration des variables"
    ' Déclaration des variables du formulaire

#End Region

#Region "Déclaration des délégués"
    ''' <summary>
    ''' Parameterless delegate with the same signature as SelectDateAncienEncaiss.
    ''' </summary>
    Private Delegate Sub SelectDateAncienEncaissDelegate()
#End Region

#Region "Déclaration des fonctions et procedures privées"
    ''' <summary>
    ''' Requires a selected row in grdFQE; the hourglass cursor is set first and restored only after
    ''' the grid has been refilled and formatted.
    ''' </summary>
    Private Sub SelectEncaissHisto()
        Dim requete As String

        System.Windows.Forms.Cursor.Current = [Curseur](Curseurs.Sablier)

        requete = "SELECT Fqe_Id, " & _
                "TSC_Journal.Journal_Id, " & _
                "TSC_Journal.Journal_Date_Heure_Action As Journal_Date_Heure, " & _
                "(TSC_Compte.Compte_Lib || ' - ' || TSC_Compte.Compte_Cpt_Affect) AS Compte_Lib, " & _
                "TSF_Hote.Hote_Elenom, " & _
                "TSF_Hote.Hote_Elepre, " & _
                "TSF_Jet.Jet_Cj, " & _
                "TSC_JournalEncaiss.JournalEncaiss_Tireur, " & _
                "TSC_Journal.Journal_Piece, " & _
                "TSC_Journal.Journal_Mnt_Debit, " & _
                "TSC_Journal.Journal_Mnt_Credit, " & _
                "TSC_JournalEncaiss.JournalEncaiss_Etab_Payeur, " & _
                "TSC_JournalEncaiss.JournalEncaiss_Lieu_Compens, " & _
                "TSC_JournalEncaiss.JournalEncaiss_Num_Chq, " & _
                "TSC_JournalEncaiss.JournalEncaiss_Id "
        requete += "FROM TSC_Journal "
        requete += "LEFT JOIN TSC_JournalEncaiss ON TSC_Journal.Journal_Id = TSC_JournalEncaiss.Journal_Id "
        requete += "INNER JOIN TSC_Compte ON TSC_Journal.Compte_Id = TSC_Compte.Compte_Id "
        requete += "LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        requete += "LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id "
        requete += "LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "
        requete += " " & vbTab & vbTab & "WHERE ( "
        requete += " " & vbTab & vbTab & vbTab & vbTab & vbTab & "SELECT GROUP_CONCAT(DISTINCT '*' || TSC_Journal.Journal_Piece || '*') "
        requete += " " & vbTab & vbTab & vbTab & vbTab & vbTab & "FROM TSC_Journal "
        requete += " " & vbTab & vbTab & vbTab & vbTab & vbTab & "  LEFT JOIN TSC_JournalEncaiss ON TSC_Journal.Journal_Id = TSC_JournalEncaiss.Journal_Id "
        requete &= " " & vbTab & vbTab & vbTab & vbTab & vbTab & "WHERE Fqe_Id = " & CLng(grdFQE.Selected.Rows(0).Cells("Fqe_Id").Value)
        requete += " " & vbTab & vbTab & vbTab & vbTab & vbTab & ") LIKE '%*' || TSC_Journal.Journal_Piece || '*%' "
        requete += "ORDER BY Journal_Piece "

        ' Selects the journal lines whose Fqe_Id equals the selected FQE, one row per account,
        ' action date, piece, cheque details, drawer and holder name, ordered by holder surname
        ' then first name. Fqe_Id, Jet_Cj and JournalEncaiss_Id are concatenated as text across
        ' the grouped lines, so one displayed row can stand for several journal lines.
        requete = "SELECT GROUP_CONCAT(Fqe_Id::text) as Fqe_Id, " & _
                "TSC_Journal.Journal_Date_Heure_Action As Journal_Date_Heure, "
        requete += " (TSC_Compte.Compte_Lib || ' - ' || TSC_Compte.Compte_Cpt_Affect) AS Compte_Lib, TSF_Hote.Hote_Elenom, "
        requete += " TSF_Hote.Hote_Elepre, GROUP_CONCAT(TSF_Jet.Jet_Cj::text) AS Jet_Cj, TSC_JournalEncaiss.JournalEncaiss_Tireur, "
        requete += " TSC_Journal.Journal_Piece, "
        ' Amounts are summed in hundredths, cast to FLOAT4, divided by 100 and formatted as text
        ' with two decimals; lines of 1000 and 2550 give 35.50, with the decimal separator
        ' supplied by D.
        requete += " To_Char(FLOAT4(SUM(TSC_Journal.Journal_Mnt_Debit)) / 100, '999990D99') AS Journal_Mnt_Debit, "
        requete += " To_Char(FLOAT4(SUM(TSC_Journal.Journal_Mnt_Credit)) / 100, '999990D99') AS Journal_Mnt_Credit, "
        requete += " TSC_JournalEncaiss.JournalEncaiss_Etab_Payeur, TSC_JournalEncaiss.JournalEncaiss_Lieu_Compens, "
        requete += " TSC_JournalEncaiss.JournalEncaiss_Num_Chq, GROUP_CONCAT(TSC_JournalEncaiss.JournalEncaiss_Id::text) AS JournalEncaiss_Id"
        requete += " FROM TSC_Journal "
        requete += " LEFT JOIN TSC_JournalEncaiss ON TSC_Journal.Journal_Id = TSC_JournalEncaiss.Journal_Id "
        requete += " INNER JOIN TSC_Compte ON TSC_Journal.Compte_Id = TSC_Compte.Compte_Id "
        requete += " LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        requete += " LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id "
        requete += " LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "
        ' The cell value goes through CLng before concatenation, so only a number reaches the SQL
        ' text and a non-numeric value throws instead.
        requete &= " WHERE Fqe_Id = " & CLng(grdFQE.Selected.Rows(0).Cells("Fqe_Id").Value)
        requete += " GROUP BY TSC_Compte.Compte_Lib, TSC_Compte.Compte_Cpt_Affect, "
        requete += " TSC_Journal.Journal_Date_Heure_Action, TSC_Journal.Journal_Piece,  "
        requete += " TSC_JournalEncaiss.JournalEncaiss_Etab_Payeur, TSC_JournalEncaiss.JournalEncaiss_Lieu_Compens,  "
        requete += " TSC_JournalEncaiss.JournalEncaiss_Num_Chq,  TSC_JournalEncaiss.JournalEncaiss_Tireur, Hote_Elenom, "
        requete += " Hote_Elepre ORDER BY Hote_Elenom, Hote_Elepre"

        ' BeginUpdate and EndUpdate bracket both the fill and the formatting, so the grid is
        ' redrawn once, after ModifGridEncaissHisto has run on the columns RempliGrid built from
        ' this query.
        grdEncaissHisto.BeginUpdate()
        grdEncaissHisto.RempliGrid(requete, True, False, False, False)
        ModifGridEncaissHisto()
        grdEncaissHisto.EndUpdate()

        System.Windows.Forms.Cursor.Current = [Curseur](Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Formats grdEncaissHisto after it has been filled; every column key used below must be
    ''' present in the result of the query in SelectEncaissHisto.
    ''' </summary>
    Private Sub ModifGridEncaissHisto()
        Dim Col As Infragistics.Win.UltraWinGrid.UltraGridColumn
        Dim i As Integer

        For Each Col In grdEncaissHisto.Bands(0).Columns
            ' Each caption comes from rmLibelle under the form name and the column key joined by a
            ' dot.
            Col.Header.Caption = rmLibelle.GetString(Me.Name & "." & Col.Key)
        Next
        ' On rend certaines colonnes invisibles
        grdEncaissHisto.Bands(0).Columns("Fqe_Id").Hidden = True
        grdEncaissHisto.Bands(0).Columns("JournalEncaiss_Id").Hidden = True
        ' Jet_Cj stays visible only when the UseCarteJetable parameter converts to True.
        grdEncaissHisto.Bands(0).Columns("Jet_Cj").Hidden = Not CType(ListParametre.Item("UseCarteJetable").Parametre_Valeur, [Boolean])

        ' On ajuste la largeur des colonnes
        grdEncaissHisto.Bands(0).Columns("Journal_Date_Heure").Width = 120
        grdEncaissHisto.Bands(0).Columns("Compte_Lib").Width = 160
        grdEncaissHisto.Bands(0).Columns("Hote_Elenom").Width = 140
        grdEncaissHisto.Bands(0).Columns("Hote_Elepre").Width = 140
        grdEncaissHisto.Bands(0).Columns("Jet_Cj").Width = 70
        grdEncaissHisto.Bands(0).Columns("JournalEncaiss_Tireur").Width = 120
        grdEncaissHisto.Bands(0).Columns("Journal_Piece").Width = 55
        grdEncaissHisto.Bands(0).Columns("Journal_Mnt_Debit").Width = 70
        grdEncaissHisto.Bands(0).Columns("Journal_Mnt_Credit").Width = 70
        grdEncaissHisto.Bands(0).Columns("JournalEncaiss_Etab_Payeur").Width = 130
        grdEncaissHisto.Bands(0).Columns("JournalEncaiss_Lieu_Compens").Width = 120
        grdEncaissHisto.Bands(0).Columns("JournalEncaiss_Num_Chq").Width = 120

        ' Alignement
        grdEncaissHisto.Bands(0).Columns("Journal_Mnt_Debit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        grdEncaissHisto.Bands(0).Columns("Journal_Mnt_Credit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        grdEncaissHisto.Bands(0).Columns("Journal_Piece").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        ' Couleur des caractères en gris pour les encaissements ne faisant pas partie de la cohorte
        For i = 0 To grdEncaissHisto.Rows.Count - 1
            ' Rows whose Fqe_Id is null or differs from the selected FQE's Fqe_Id are greyed and
            ' the others black; the null test comes first so that OrElse skips the comparison with
            ' a DBNull value.
            If IsDBNull(grdEncaissHisto.Rows(i).Cells("Fqe_Id").Value) OrElse grdEncaissHisto.Rows(i).Cells("Fqe_Id").Value <> grdFQE.Selected.Rows(0).Cells("Fqe_Id").Value Then
                grdEncaissHisto.Rows(i).Appearance.ForeColor = System.Drawing.Color.Gray
            Else
                grdEncaissHisto.Rows(i).Appearance.ForeColor = System.Drawing.Color.Black
            End If
        Next i

        ' Mise à jour de certains tooltips
        grdEncaissHisto.Bands(0).Columns("Journal_Piece").Header.ToolTipText = rmLibelle.GetString(Me.Name & ".journal_piece_compta")

        ' Pushes pending cell edits to the data source before the row shading is applied.
        grdEncaissHisto.UpdateData()

        ' Alternating shading keyed on Journal_Piece is applied through Pyjama only when no column
        ' is sorted or Journal_Piece is the first sorted column, compared case-insensitively; any
        ' other sort leaves the shading unchanged.
        If grdEncaissHisto.Bands(0).SortedColumns.Count = 0 Then
            grdEncaissHisto.Pyjama(grdEncaissHisto.Bands(0), "Journal_Piece")
        ElseIf grdEncaissHisto.Bands(0).SortedColumns(0).Key.ToUpper = "Journal_Piece".ToUpper Then
            grdEncaissHisto.Pyjama(grdEncaissHisto.Bands(0), "Journal_Piece")
        End If
    End Sub

    ''' <summary>
    ''' Runs in one transaction: journal lines that reference the FQE get FQE_Id set to Null first,
    ''' then the TSC_FQE row is deleted, so no journal line is left pointing at a removed FQE. A
    ''' failing step shows BDD.ErrorMessage and skips all later steps, including commit, close and
    ''' the grid reload.
    ''' </summary>
    Private Sub DeleteFQE()
        Dim requete As String

        System.Windows.Forms.Cursor.Current = [Curseur](Curseurs.Sablier)

        ' Ouverture de la base de donnée
        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            requete = "UPDATE TSC_Journal " & _
                        "SET " & _
                        "FQE_Id = Null "
            ' The id is taken from the cell's Text and converted with CLng, so a blank or
            ' non-numeric display value throws rather than producing SQL.
            requete += "WHERE FQE_Id = " & CLng(grdFQE.Selected.Rows(0).Cells("FQE_Id").Text) & " "

            If Not BDD.ExecuteUpdate(requete, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                requete = "DELETE " & _
                            "FROM TSC_FQE "
                requete += "WHERE FQE_Id = " & CLng(grdFQE.Selected.Rows(0).Cells("FQE_Id").Text) & " "

                If Not BDD.ExecuteDelete(requete, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ElseIf Not BDD.CommitTransaction(False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ElseIf Not BDD.Close() Then
                    ' Fermeture de la base de donnée
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    ' Logging and ActiveRowSave run before SelectFQE reloads grdFQE, while the
                    ' selected row still holds the deleted FQE and its Fqe_Num.
                    Evenement.SetEvenSoft(Acte.Supprimer_FQE, "Suppression FQE N°" & grdFQE.Selected.Rows(0).Cells("Fqe_Num").Text)
                    grdFQE.ActiveRowSave()
                    ' On recharge la grille des FQE
                    SelectFQE()
                    grdFQE.ActiveRowRestaure()
                    ' The history grid is emptied because its lines belonged to the FQE just
                    ' deleted.
                    grdEncaissHisto.DataSource = Nothing
                    ResetTab()
                End If
            End If
        End If

        System.Windows.Forms.Cursor.Current = [Curseur](Curseurs.Normal)

    End Sub

    ''' <summary>
    ''' Checks Journal.IsModifiable at the row's Fqe_Date. With an Etab_Id only that establishment
    ''' is checked. Without one, every establishment in TSF_Etab must pass and the first refusal
    ''' returns False. A failed query shows the error and returns False, and an empty table returns
    ''' True.
    ''' </summary>
    Private Function IsSupprimableFQE(ByVal row As Infragistics.Win.UltraWinGrid.UltraGridRow) As Boolean
        Dim requete As String = [String].Empty

        ' Récupération des établissements
        Dim resultats As New DataSet

        If Not IsDBNull(row.Cells("Etab_Id").Value) Then
            Return Journal.IsModifiable(CDate(row.Cells("Fqe_Date").Value), CInt(row.Cells("Etab_Id").Value))
        End If

        If Not BDD.ExecuteSelect("SELECT Etab_Id FROM TSF_Etab", "Etab", resultats) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        For Each row_etab As DataRow In resultats.Tables("Etab").Rows
            If Not Journal.IsModifiable(CDate(row.Cells("Fqe_Date").Value), CInt(row_etab("Etab_Id"))) Then Return False
        Next row_etab

        Return True
    End Function

    Public Overrides Sub Actualiser()

        Dim NomOnglet As String

        ' Only the Edition tab refreshes, and only while cmdAppliquer is hidden; Historique and
        ' any other tab do nothing.
        NomOnglet = tabFQE.SelectedTab.Key
        Select Case NomOnglet
            Case "Edition"
                If Not cmdAppliquer.Visible Then
                    SelectEncaiss()
                End If
            Case "Historique"
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' The form stays hidden while the Edition tab is tagged True and selected, the FQE tab is
    ''' loaded and then reset; only then is it shown and focused.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()
        Me.Visible = False

        tabFQE.Tabs.Item("Edition").Tag = True
        tabFQE.Tabs.Item("Edition").Selected = True

        ChargeTabFQE()

        ResetTab()

        Me.Visible = True
        Me.Focus()
    End Sub

#End Region

#Region "Evènements"
    Private Sub lblTitreDateAncienEncaiss_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTitreDateAncienEncaiss.Click
        ' Clicking the title label calls SelectDateAncienEncaiss directly from the event handler.
        SelectDateAncienEncaiss()
    End Sub

#End Region

End Class
