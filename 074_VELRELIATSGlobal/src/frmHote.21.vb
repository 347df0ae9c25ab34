' Handles the surcharge (Majoration) section of the host form. It formats the grid of available
' surcharges, ticks the ones linked to the current host, and writes that ticked set back to
' TSC_HoteMajoration. It also loads a two-level history of credit journal entries: day rows are
' parents and individual entries are children, joined on the day text. Selected history rows feed
' both the deletability check and the deletion routine, which deletes journal lines in one
' transaction, optionally clears matching history on the remote digital space, and then reloads
' the history. The methods share _Hote_Id, cboEtab.Value, the global Rapport report and the BDD
' connection.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Affichage
Imports VELRELIA.DateTime
Imports VELRELIA.Global.Variables
Imports VELRELIA.Global

Partial Public Class frmHote
    Inherits VELRELIA.Forms.FormTS

    'Fichiers ressources 

    ' Bibliothèques d'outils 

#Region "Majoration"

#Region "Détail"

    ''' <summary>
    ''' Must run after grdMajoration is bound, because it reads the band's columns and rows. It
    ''' labels, hides, styles and sizes the columns, then reformats every amount cell for display.
    ''' </summary>
    Private Sub ModifGridMajoration()

        Dim bandDwn As UltraGridBand
        Dim column As UltraGridColumn
        Dim row As UltraGridRow

        bandDwn = grdMajoration.Bands(0)

        'Libellés des colonnes
        For Each column In bandDwn.Columns
            ' Each caption is looked up in rmLibelle with a key made of the form's Name, a dot and
            ' the column key.
            column.Header.Caption = rmLibelle.GetString(Me.Name & "." & column.Key)
            column.PerformAutoResize()
        Next

        ' Set after the caption loop so that the blank header of the checkbox column is not
        ' overwritten.
        bandDwn.Columns("Selection").Header.Caption = ""

        'Colonnes cachées
        bandDwn.Columns("Majoration_Id").Hidden = True
        bandDwn.Columns("Majoration_Type").Hidden = True
        bandDwn.Columns("Majoration_Lib").Hidden = True

        bandDwn.Columns("Majoration_Montant").CellAppearance.TextHAlign = HAlign.Right

        'Application
        bandDwn.Columns("Appli_Id").ValueList = Convert.Clone([Global].Variables.ListAppliTarif)
        ' DropDownValidate limits the cell to values present in its value list.
        bandDwn.Columns("Appli_Id").Style = ColumnStyle.DropDownValidate
        bandDwn.Columns("Appli_Id").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate

        'Usage
        bandDwn.Columns("Majoration_Usage").Style = ColumnStyle.DropDownValidate
        ' Usage and Objet get a drop-down style but no value list here, so their drop-downs have
        ' no entries until a list is assigned.
        bandDwn.Columns("Majoration_Usage").ValueList = Nothing
        bandDwn.Columns("Majoration_Usage").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate

        'Objet
        bandDwn.Columns("Majoration_Objet").Style = ColumnStyle.DropDownValidate
        bandDwn.Columns("Majoration_Objet").ValueList = Nothing
        bandDwn.Columns("Majoration_Objet").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate


        'Configuration des colonnes
        bandDwn.Columns("Selection").Width = 30

        bandDwn.Columns("Appli_Id").Width = 70
        bandDwn.Columns("Majoration_Usage").Width = 110
        bandDwn.Columns("Majoration_Objet").Width = 179

        bandDwn.Columns("Majoration_Montant").Width = 50

        grdMajoration.RowSelectors = DefaultableBoolean.False
        ' ExtendLastColumn stretches the last visible column so the columns fill the grid width.
        grdMajoration.AutoFitStyle = AutoFitStyle.ExtendLastColumn

        'Report du pourcentage ou montant
        For Each row In grdMajoration.Rows

            ' The amount is replaced by its converted form. On percentage-type rows " %" is
            ' appended, so a converted 5 is shown as "5 %"; the cell therefore holds display text
            ' rather than a pure number.
            row.Cells("Majoration_Montant").Value = Convert.AmountToDecimal(row.Cells("Majoration_Montant").Value)

            If row.Cells("Majoration_Type").Value = MajorationType.Pourcentage Then
                row.Cells("Majoration_Montant").Value &= " %"
            End If

        Next

        ' Pushes the rewritten cell values into the bound data source.
        grdMajoration.UpdateData()

    End Sub

#End Region

#Region "Majoration historique"

    ''' <summary>
    ''' Runs two queries over TSC_Journal with the same filter: credit acts for this host within the
    ''' date range whose credit amount is not null. The first query counts entries per day and the
    ''' second lists each entry. The filters must stay identical so that every child row finds its
    ''' parent day.
    ''' </summary>
    Private Sub SelectListeMajorationHistorique()

        ' JOURNAL
        '-----------------------
        ' Journal_Compte_Client 
        ' Journal_Jour_Activ
        ' Journal_Num_Serie 
        ' Journal_Compte_Client
        ' Journal_Piece 
        ' Journal_Acte 
        ' Journal_Date_Heure_Action 
        ' Usager_Id
        ' Ecran_Id
        ' Journal_PC
        ' Journal_PC_Date_Act
        ' Journal_CodeActe
        ' Clef_Id
        ' Journal_Usage
        ' Journal_Majoration
        ' Journal_Mnt_Credit
        ' Journal_Mnt_Debit 

        Dim ds As New DataSet

        Dim sSql As String
        Dim dataRel As DataRelation

        Dim usageType As Integer
        Dim rmMajoration As Resources.ResourceManager
        Dim rmUsage As Resources.ResourceManager

        rmUsage = New Resources.ResourceManager("VELRELIA.Ressources.Usage", GetType(VELRELIA.Ressources.Ressources).Assembly)
        rmMajoration = New Resources.ResourceManager("VELRELIA.Ressources.Majoration", GetType(VELRELIA.Ressources.Ressources).Assembly)

        ' Shows the wait cursor for the two queries. The cursor is set back to the arrow only at
        ' the end of the successful path.
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        'Majoration du Jour
        '--------------------------
        sSql = " SELECT  To_Char(TSC_Journal.Journal_Date_Heure_Action, 'DD/MM/YY') As Jour, "
        sSql &= "	COUNT(TSC_Journal.Journal_Num_Serie) AS Total_Jour"
        sSql &= " FROM TSC_Journal"
        sSql &= " WHERE Journal_Acte = " & Acte.Credit
        sSql &= " AND Hote_Id = " & _Hote_Id
        ' The end bound is DateFin plus one day with a strict "<", so the whole last day is
        ' included. A range from day D to day F covers everything from D at midnight up to, but
        ' not including, F+1 at midnight.
        sSql &= " AND Journal_Date_Heure_Action >= " & Convert.ToDateBDD(dtMajorationHisto.DateDebut.ToString)
        sSql &= " AND Journal_Date_Heure_Action < " & Convert.ToDateBDD(dtMajorationHisto.DateFin.AddDays(1).ToString)
        sSql &= " AND Journal_Mnt_Credit Is Not Null"

        sSql &= " GROUP BY Jour "
        sSql &= " ORDER BY Jour ASC"

        ' Fills a table named "Jour" in ds. On failure it shows the database message and leaves
        ' before the grid is touched.
        If BDD.ExecuteSelect(sSql, "Jour", ds) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        'Majoration du Jour
        '--------------------------
        sSql = " SELECT  To_Char(TSC_Journal.Journal_Date_Heure_Action, 'DD/MM/YY') As Jour, "
        sSql &= " To_Char(TSC_Journal.Journal_Date_Heure_Action, 'HH24:MI:SS') AS Heure, Journal_Num_Serie, Journal_Piece, "

        ' Builds the CASE from every Usage enum value, one WHEN n THEN 'label' per value, with the
        ' label taken from the Usage resources.
        sSql &= " CASE TSC_Journal.Journal_Usage"
        For Each usageType In [Enum].GetValues(GetType(Usage))
            ' Single quotes in a label are doubled so the SQL literal stays valid. For example,
            ' L'X becomes 'L''X'.
            sSql &= " WHEN " & usageType & " THEN '" & Replace(rmUsage.GetString(usageType), "'", "''") & "' "
        Next
        ' The translated text replaces the raw code, and the raw code is kept under Usage_Id,
        ' which is hidden later.
        sSql &= " END AS Journal_Usage, TSC_Journal.Journal_Usage As Usage_Id, "

        ' The credit is divided by 100 and formatted with two decimals, so a stored 1250 is shown
        ' as 12 followed by the locale decimal separator and 50. The format's D stands for that
        ' separator.
        sSql &= "	To_Char(Float8(Journal_Mnt_Credit) / 100, '9990D99') As Journal_Mnt_Credit, "

        sSql &= " CASE TSC_Journal.Journal_Majoration "
        ' Same CASE construction as for usage, using the Majoration enum and its resources.
        For Each usageType In [Enum].GetValues(GetType(Majoration))
            sSql &= " WHEN " & usageType & " THEN '" & Replace(rmMajoration.GetString(usageType), "'", "''") & "' "
        Next
        sSql &= " END AS Journal_Majoration"

        sSql &= "	FROM TSC_Journal"
        sSql &= " WHERE Journal_Acte = " & Acte.Credit
        sSql &= "	AND Hote_Id = " & _Hote_Id
        sSql &= "	AND Journal_Date_Heure_Action >= " & Convert.ToDateBDD(dtMajorationHisto.DateDebut.ToString)
        sSql &= "	AND Journal_Date_Heure_Action < " & Convert.ToDateBDD(dtMajorationHisto.DateFin.AddDays(1).ToString)
        sSql &= "	AND Journal_Mnt_Credit Is Not Null"

        sSql &= " ORDER BY Jour ASC,  Heure"

        ' The entry rows go into a second table, "Majoration", in the same DataSet.
        If BDD.ExecuteSelect(sSql, "Majoration", ds) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        'Jointures
        dataRel = New DataRelation("relA", ds.Tables("Jour").Columns("Jour"), ds.Tables("Majoration").Columns("Jour"))
        ' relA links each entry to its day through the Jour text. By default a DataRelation also
        ' creates a unique constraint on the parent column and a foreign-key constraint on the
        ' child column. Every child day must therefore exist among the grouped days, which the
        ' shared filter guarantees.
        ds.Relations.Add(dataRel)


        'LISTES
        '------------------
        grdMajorationHisto.BeginUpdate()

        ' Binding the DataSet with its relation produces band 0 for the day rows and band 1 for
        ' the entry rows.
        grdMajorationHisto.DataSource = ds
        grdMajorationHisto.DataBind()

        ' Called between BeginUpdate and EndUpdate so the layout changes are painted once. It
        ' expects both bands to exist.
        Call ModifGridMajorationHistorique()

        grdMajorationHisto.EndUpdate()

        ' Printing is enabled only when at least one day row was returned.
        cmdImprimerMajorationHisto.Enabled = grdMajorationHisto.Rows.Count > 0

        Cursor.Current = Affichage.Curseur(Curseurs.Flèche)

    End Sub

    ''' <summary>
    ''' Styles both history bands. It relies on the two tables and the relation built by
    ''' SelectListeMajorationHistorique.
    ''' </summary>
    Private Sub ModifGridMajorationHistorique()

        Dim bandDwn As UltraGridBand
        Dim bandCh As UltraGridBand

        Dim column As UltraGridColumn

        bandDwn = grdMajorationHisto.Bands(0)
        bandCh = grdMajorationHisto.Bands(1)

        'Libellés des colonnes
        For Each column In bandDwn.Columns
            column.Header.Caption = rmLibelle.GetString(Me.Name & "." & column.Key)
        Next

        For Each column In bandCh.Columns
            column.Header.Caption = rmLibelle.GetString(Me.Name & "." & column.Key)
        Next

        'Colonnes cachées
        bandCh.Columns("Journal_Num_Serie").Hidden = True
        bandCh.Columns("Journal_Piece").Hidden = True
        bandCh.Columns("Jour").Hidden = True
        bandCh.Columns("Usage_Id").Hidden = True

        grdMajorationHisto.AllowColSizing = AllowColSizing.Free

        'Configuration des colonnes
        bandDwn.Columns("Jour").Width = 65
        bandDwn.Columns("Total_Jour").Width = 85

        bandCh.Columns("Journal_Usage").Width = 120
        bandCh.Columns("Heure").Width = 68
        bandCh.Columns("Journal_Mnt_Credit").Width = 58
        bandCh.Columns("Journal_Majoration").Width = 200

        bandDwn.Columns("Total_Jour").CellAppearance.TextHAlign = HAlign.Right
        bandCh.Columns("Journal_Mnt_Credit").CellAppearance.TextHAlign = HAlign.Right

        ' The descending indicators show days, and hours within a day, in the reverse of the
        ' ascending SQL order.
        bandDwn.Columns("Jour").SortIndicator = SortIndicator.Descending
        bandCh.Columns("Heure").SortIndicator = SortIndicator.Descending

    End Sub

    ''' <summary>
    ''' Collects the serial numbers of the selection. A selected day row contributes all of its
    ''' child entries, and a selected entry contributes itself. Selecting a day with entries 101 and
    ''' 102 plus a separate entry 205 gives "101,102,205". An entry selected together with its day
    ''' appears twice.
    ''' </summary>
    Private Function IsMajorationSupprimable() As Boolean

        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim rowFille As Infragistics.Win.UltraWinGrid.UltraGridRow

        Dim sNumSerieList As String

        'Liste des numéros de série à supprimer

        sNumSerieList = ""

        For Each row In grdMajorationHisto.Selected.Rows

            If row.Band.Index = 0 Then
                For Each rowFille In row.ChildBands(0).Rows
                    If sNumSerieList.Length > 0 Then sNumSerieList &= ","
                    sNumSerieList &= rowFille.Cells("Journal_Num_Serie").Text
                Next
            Else
                If sNumSerieList.Length > 0 Then sNumSerieList &= ","
                sNumSerieList &= row.Cells("Journal_Num_Serie").Text
            End If

        Next

        ' Returns True when nothing was collected. Otherwise it returns True only when
        ' Resto.IsRepasFacture answers False for the comma-separated list.
        Return sNumSerieList.Length <= 0 OrElse Not [Global].Resto.IsRepasFacture(sNumSerieList)

    End Function

    ''' <summary>
    ''' When bSupprimerPassagesAssocies is True, every journal line sharing the selected serial
    ''' numbers is deleted. When it is False, only the credit lines are deleted. Each selected row
    ''' is first checked with Journal.IsModifiable for its day and establishment. Refused rows are
    ''' reported in red and set formRapport.Succes to False.
    ''' </summary>
    Private Sub DeleteMajorationHisto(ByVal bSupprimerPassagesAssocies As Boolean)
        'ou uniquement les Majorations

        Dim formRapport As New Forms.frmRapport
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow

        Dim sSql As String

        Dim sNumSerieList As String
        Dim sPieceList As String
        Dim row2 As Infragistics.Win.UltraWinGrid.UltraGridRow

        Dim tabPieces() As String
        Dim piece As String
        Dim tabNumSerieDelete As New List(Of String)
        Dim tabPieceDelete As New List(Of Integer)


        Cursor.Current = Affichage.Curseur(Curseurs.Attente)

        ' Clears the shared report so it holds only the outcome of this deletion.
        Rapport.Clear()

        'Ouverture de la connexion
        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        'Début du traitement des majorations sélectionnées
        If Not BDD.BeginTransaction Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' All deletions run inside the single transaction opened above, which is committed once
        ' after the loop.
        For Each row In grdMajorationHisto.Selected.Rows

            ' The Jour cell exists in both bands (hidden in the child band), so the check works
            ' for day rows and entry rows alike.
            If Journal.IsModifiable(row.Cells("Jour").Value, cboEtab.Value) Then

                'Suppression de la majoration
                '-------------------------------
                sSql = ""
                sNumSerieList = ""
                sPieceList = ""

                ' A day row expands into all of its child entries and logs one event per entry. An
                ' entry row uses its own serial number and piece.
                If row.Band.Index = 0 Then
                    For Each row2 In row.ChildBands(0).Rows

                        If sNumSerieList <> "" Then sNumSerieList &= ","
                        sNumSerieList &= row2.Cells("Journal_Num_Serie").Text

                        If sPieceList <> "" Then sPieceList &= ","
                        sPieceList &= row2.Cells("Journal_Piece").Text

                        'Événement
                        Call Evenement.SetEvenFiche(_Hote_Id, Acte.Credit, rmMessage.GetString(Name & ".SupprMajoration") & " " & row2.Cells("Journal_Majoration").Text.ToLower & " - passage " & IIf(bSupprimerPassagesAssocies, "inclus", "exclus"))

                    Next
                Else
                    sNumSerieList = row.Cells("Journal_Num_Serie").Text
                    sPieceList = row.Cells("Journal_Piece").Text

                    'Événement
                    Call Evenement.SetEvenFiche(_Hote_Id, Acte.Credit, rmMessage.GetString(Name & ".SupprMajoration") & " " & row.Cells("Journal_Majoration").Text.ToLower & " - passage " & IIf(bSupprimerPassagesAssocies, "inclus", "exclus"))

                End If


                If sNumSerieList <> "" Then

                    sSql = "DELETE "
                    sSql &= " FROM TSC_Journal "
                    ' The IN list is the comma-joined cell text, for example "101,102".
                    sSql &= " WHERE Journal_Num_Serie IN (" & sNumSerieList & ")"

                    ' Including associated passages queues the serial numbers for the remote
                    ' passage-history cleanup. Otherwise the query is limited to credit acts, and
                    ' the pieces are queued for the remote payment-history cleanup.
                    If bSupprimerPassagesAssocies Then
                        tabNumSerieDelete.AddRange(sNumSerieList.Split(","))
                    Else
                        sSql &= " AND Journal_Acte = " & Acte.Credit
                        tabPieces = sPieceList.Split(",")
                        For Each piece In tabPieces
                            ' Integer.Parse throws if a piece text is empty or not numeric.
                            tabPieceDelete.Add(Integer.Parse(piece))
                        Next
                    End If


                    If Not BDD.ExecuteDelete(sSql) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo Fin
                    End If

                End If


                'OK Rapport
                Rapport.Add(rmErreur.GetString("SupprMajorationOk") & " (" & row.Cells("Jour").Text & " - éventuel passage associé " & IIf(bSupprimerPassagesAssocies, "inclus", "exclus") & ")")

            Else

                'NOK Rapport
                Rapport.Add(rmErreur.GetString("SupprMajorationKo") & " (" & row.Cells("Jour").Text & "). " & rmErreur.GetString("BFMValide"), Color.Red)

                'NOK Variable retour
                formRapport.Succes = False

            End If

        Next

        'Fin du traitement
        If Not BDD.CommitTransaction Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        'Fermeture de la connexion
        If Not BDD.Close Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        Try


            ' The remote cleanup runs only after the local commit and close. A remote failure
            ' shows a message, but the local deletions remain and the refresh below still runs.
            If tabNumSerieDelete.Count > 0 OrElse tabPieceDelete.Count > 0 Then
                'Suppression de l'historique des passages sur l'espace numérique
                If [Global].Variables.ListAppli(33).IsActivate AndAlso ListEtabConfig(cboEtab.Value).EtabEspaceNum_Login <> "" AndAlso ListEtabConfig(cboEtab.Value).EtabEspaceNum_Pwd <> "" AndAlso Environnement.Environnement.IsPcClient([Global].Variables.Proxy) Then
                    Dim remote As New ClientWinSock.Remote(ConfigGeneral.Nom_PC_Serveur)
                    ' The passage history is removed by serial number and the payment history by
                    ' piece. The first failure throws, which skips any remaining call.
                    If tabNumSerieDelete.Count > 0 AndAlso Not remote.SupprimerHistoriquePassage(tabNumSerieDelete, ListEtabConfig(cboEtab.Value).EtabEspaceNum_Login, ListEtabConfig(cboEtab.Value).EtabEspaceNum_Pwd, [Global].Variables.Proxy, cboEtab.Value) Then
                        Throw New Exception(remote.ErrorMessage)
                    End If
                    If tabPieceDelete.Count > 0 AndAlso Not remote.SupprimerHistoriqueEncaissement(tabPieceDelete, ListEtabConfig(cboEtab.Value).EtabEspaceNum_Login, ListEtabConfig(cboEtab.Value).EtabEspaceNum_Pwd, [Global].Variables.Proxy, cboEtab.Value) Then
                        Throw New Exception(remote.ErrorMessage)
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Modification des majorations sur l'espace numérique." & vbCrLf & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        'Actualisation
        grdMajorationHisto.ActiveRowSave()
        SelectListeMajorationHistorique()
        fMain.RefreshHote()
        grdMajorationHisto.ActiveRowRestaure()

' Reached on success and on every database error, so the cursor is reset and the report is shown
' in both cases.
Fin:
        Cursor.Current = Affichage.Curseur(Curseurs.Flèche)

        'Affichage du Rapport
        formRapport.AfficheRapport([Global].Variables.Rapport.Rtf)

    End Sub

#End Region

#Region "Hote Majoration"
    'Sélection des Majorations de l'hôte
    Private Sub SelectListeHoteMajoration()

        ' Expects grdMajoration to be filled already, because it only ticks existing rows.
        ' NbSelect is set to the number of link rows, which can differ from the number ticked if a
        ' linked id has no grid row.
        Dim ds As New System.Data.DataSet
        Dim sSql As String

        sSql = "SELECT Majoration_Id, Hote_Id"
        sSql &= " FROM TSC_HoteMajoration"
        sSql &= " WHERE Hote_Id = " & _Hote_Id

        If BDD.ExecuteSelect(sSql, "HoteMajoration", ds) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If ds.Tables("HoteMajoration").Rows.Count > 0 Then
            Call AffectMajoration(ds.Tables("HoteMajoration"))
            grdMajoration.NbSelect = ds.Tables("HoteMajoration").Rows.Count
        End If

        grdMajoration.Bands(0).SortedColumns.Clear()
        ' Sorts on Selection in descending order so that ticked surcharges are listed first.
        grdMajoration.Bands(0).SortedColumns.Add("Selection", True)

    End Sub

    'Majorations associées
    Private Sub AffectMajoration(ByVal table As System.Data.DataTable)

        Dim row As UltraGridRow
        Dim rowFind As System.Data.DataRow
        Dim pk(0) As System.Data.DataColumn

        ' The primary key on Majoration_Id is what makes Rows.Find work. Setting it throws if the
        ' table holds the same id twice.
        pk(0) = table.Columns("Majoration_Id")
        table.PrimaryKey = pk

        For Each row In grdMajoration.Rows
            rowFind = table.Rows.Find(row.Cells("Majoration_id").Value)
            If Not rowFind Is Nothing Then row.Cells("Selection").Value = True
        Next

        grdMajoration.UpdateData()

    End Sub


    'MAJ des Majorations de l'hôte
    Private Sub UpdateMajoration()

        Dim rowMajo As UltraGridRow
        Dim sSql As String


        Cursor.Current = Affichage.Curseur(Curseurs.Attente)

        'Ouverture de la base de données
        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        'Début du traitement
        If Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        sSql = " DELETE FROM TSC_HoteMajoration"
        sSql &= " WHERE Hote_Id = " & _Hote_Id

        If Not BDD.ExecuteDelete(sSql, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        For Each rowMajo In grdMajoration.Rows

            ' The Selection cell value is used directly as a Boolean test.
            If rowMajo.Cells("Selection").Value Then
                sSql = "INSERT INTO TSC_HoteMajoration "
                sSql &= " (Majoration_Id, Hote_Id "
                sSql &= " ) VALUES ( "
                sSql &= rowMajo.Cells("Majoration_Id").Value & "," & _Hote_Id & ")"

                If Not BDD.ExecuteInsert(sSql, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo Fin
                End If
            End If

        Next

        'Fin du traitement
        If Not BDD.CommitTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        'Fermeture de la connexion
        If Not BDD.Close Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Reloads the surcharge list after the connection is closed.
        Call SelectListeMajoration()

Fin:
        Cursor.Current = Affichage.Curseur(Curseurs.Attente)

    End Sub

#End Region

#End Region

End Class
