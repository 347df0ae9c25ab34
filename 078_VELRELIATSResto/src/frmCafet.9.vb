' Manages caisse setup for the cafeteria form. It can import a caisse's screens and their article
' buttons from an XML file, and it lists, inserts, updates and deletes CFT_Caisse rows through
' grdCaisse. It also loads the ticket settings for an establishment. Each database operation opens
' BDD and closes it again. Insert and delete call UpdateAppli to recount the caisses, and then
' SelectListeCaisse to reload the grid. SelectListeCaisse in turn reapplies the column layout in
' ModifGridCaisse. SelectConfig fills the form-level Config_Id along with the ticket controls.
Imports VELRELIA.Global.Variables

Partial Public Class frmCafet
    Inherits VELRELIA.Forms.FormTS
#Region "Declaration"

#End Region

    ''' <summary>
    ''' Rebuilds the screens of the caisse chosen in cboCaisse from a DataSet read from FileName.
    ''' The DataSet needs tables CFT_EcranCaisse and CFT_ArticleEcran. Everything runs inside one
    ''' transaction. Any failing step shows the error and jumps to Fin, which skips the commit, the
    ''' close and InitGroupeBoutons.
    ''' </summary>
    Private Sub LoadBouton(ByVal FileName As String)
        Dim Sql As String
        Dim Caisse_Id As Integer = 0
        Dim Drs() As DataRow
        Dim Ecran_Id As Integer
        Dim Ds As New DataSet
        Dim dr2 As DataRow
        Dim line2 As DataRow
        Dim Arow As DataRow
        Dim DsArt As DataSet
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        Try
            ' A missing file or malformed XML stops here, before any database access.
            Ds.ReadXml(FileName)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            GoTo Fin
        End Try
        Caisse_Id = CInt(cboCaisse.Value)

        'Debut de Transaction
        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            GoTo Fin
        End If
        If Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            GoTo Fin
        End If
        ' Existing screens for this caisse are deleted first, so the import replaces them instead
        ' of merging with them.
        Sql = " DELETE FROM CFT_Ecran"
        Sql &= vbTab & "WHERE Caisse_Id = " & Caisse_Id
        If Not BDD.ExecuteDelete(Sql, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            GoTo Fin
        End If
        Ecran_Id = 0
        For Each line2 In Ds.Tables("CFT_EcranCaisse").Rows
            Dim dsId As New DataSet
            Dim NewId As Integer
            Dim IdArticles As String = ""
            ' A new key is fetched before each screen insert because NewId is needed again below
            ' as the Ecran_Id of that screen's article rows.
            If Not BDD.ExecuteStoredProcedure("Select NextId('CFT_Ecran')", dsId, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                GoTo Fin
            End If
            NewId = CInt(dsId.Tables(0).Rows(0)(0))

            ' Ecran_Id holds the file's screen number, not the database key. It is stored as
            ' Ecran_Num and used to match the file's article rows. NewId is the real key.
            Ecran_Id = CInt(line2("Ecran_Num"))
            Sql = " INSERT INTO CFT_Ecran "
            Sql &= vbTab & "(Ecran_Id, Ecran_Num, Ecran_Lib, Caisse_Id"
            Sql &= " ) VALUES ("
            Sql &= NewId & ", "
            Sql &= Ecran_Id & ", "
            Sql &= Conversion.Convert.ToTxtBDD(line2.Item("Ecran_Lib")) & ", "
            Sql &= Caisse_Id
            Sql &= ")"
            If Not BDD.ExecuteInsert(Sql, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                GoTo Fin
            End If
            Drs = Ds.Tables("CFT_ArticleEcran").Select("Ecran_Num = " & Ecran_Id)
            ' A screen with no article rows in the file gets only its CFT_Ecran row, and no IN ()
            ' query is built for it.
            If Drs.Length > 0 Then
                For Each Arow In Drs
                    ' Builds the id list for the IN clause, for example articles 12, 7 and 30 give
                    ' "12,7,30". Each id goes through CInt, so the list holds only integer text.
                    If IdArticles.Length > 0 Then
                        IdArticles &= ","
                    End If
                    IdArticles &= CInt(Arow("Article_Id")).ToString
                Next
                DsArt = New DataSet
                Sql = " SELECT Article_Id"
                Sql &= vbTab & "FROM CFT_Article"
                Sql &= " WHERE Article_Id In (" & IdArticles & ")"
                ' The query returns only ids that exist in CFT_Article. Articles named in the file
                ' but missing from the database are therefore silently skipped.
                If Not BDD.ExecuteSelect(Sql, "Articles", DsArt, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    GoTo Fin
                End If
                For Each dr2 In DsArt.Tables(0).Rows
                    ' Finds the file row again by screen and article. Only Drs(0) is used: if the
                    ' file lists article 7 twice on one screen, one link is inserted, using the
                    ' first row's button index.
                    Drs = Ds.Tables("CFT_ArticleEcran").Select("Ecran_Num = " & Ecran_Id & " AND Article_Id = " & dr2("Article_Id"))
                    If Drs.Length > 0 Then
                        Sql = " INSERT INTO CFT_ArticleEcran "
                        Sql &= vbTab & "( ArticleEcran_Id, Article_Id, Ecran_Id, ArticleEcran_Index_Bouton "
                        Sql &= " ) VALUES ("
                        ' This key is generated inside the INSERT itself because nothing later
                        ' needs its value.
                        Sql &= "NextId('CFT_ArticleEcran'), "
                        Sql &= CInt(Drs(0).Item("Article_Id")) & ", "
                        Sql &= NewId & ", "
                        Sql &= CInt(Drs(0).Item("ArticleEcran_Index_Bouton"))
                        Sql &= ")"
                        If Not BDD.ExecuteInsert(Sql, False) Then
                            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                            GoTo Fin
                        End If
                    End If
                Next
            End If
        Next
        'Validation de Transaction
        If Not BDD.CommitTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            GoTo Fin
        End If
        ' The connection is closed only after a successful commit.
        If Not BDD.Close() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            GoTo Fin
        End If
        ' Runs only when every step above succeeded.
        InitGroupeBoutons()
Fin:
        ' Every path, including each GoTo Fin, restores the default cursor here.
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

#Region "Configuration Caisse"
    ''' <summary>
    ''' Marks the selected tab's Tag as True, then loads that tab by its Key. A key not listed loads
    ''' nothing, but the controls are still switched by ModeControlConfiguration(False).
    ''' </summary>
    Private Sub ChargeTabConfiguration()
        tabConfiguration.SelectedTab.Tag = True
        Select Case tabConfiguration.SelectedTab.Key
            Case "Caisses"
                ChargeTabPageConfigurationCaisse()
            Case "Tickets"
                ChargeTabPageConfigurationTicket()
            Case "Familles"
                ChargeTabPageConfigurationFamille()
            Case "SousFamilles"
                ChargeTabPageConfigurationSousFamille()
        End Select

        ModeControlConfiguration(False)
    End Sub

    Private Sub ChargeTabPageConfigurationCaisse()
        ' Button access follows the Configuration right. The edit mode starts at Aucun before the
        ' list is loaded.
        BoutonsCaisse.AccesBoutons(VELRELIA.Global.Droit.Configuration)
        BoutonsCaisse.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
        SelectListeCaisse()
    End Sub

    Private Sub SelectListeCaisse()
        Dim Sql As String

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        Sql = "SELECT Caisse_Id, Caisse_Num, Caisse_Lib, Caisse_Ouvert "
        Sql &= " FROM CFT_Caisse "
        Sql &= " ORDER BY Caisse_Num "
        ' Fill and layout happen between BeginUpdate and EndUpdate. ModifGridCaisse must run after
        ' RempliGrid because it works on the columns of band 0 that the fill creates.
        grdCaisse.BeginUpdate()
        grdCaisse.RempliGrid(Sql, True, False, False, False)
        ModifGridCaisse()
        grdCaisse.EndUpdate()
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Creates a caisse from the last grid row, together with a default screen numbered 0 and
    ''' labelled 'Ecran0'. Both inserts share one transaction, so a caisse is never stored without
    ''' its first screen. On success the caisse count is refreshed and the grid reloaded.
    ''' </summary>
    Private Sub InsertCaisse()
        Dim Caisse_ID As Integer
        Dim Sql As String
        Dim dsID As New DataSet

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        'Debut de Transaction
        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            GoTo Fin
        End If
        If Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            GoTo Fin
        End If

        ' The id is fetched first because both the CFT_Caisse row and its screen need it.
        If Not BDD.ExecuteStoredProcedure("SELECT NextId('CFT_Caisse')", dsID, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            GoTo Fin
        End If
        Caisse_ID = CInt(dsID.Tables(0).Rows(0).Item(0))

        Sql = "INSERT INTO CFT_Caisse "
        Sql &= "(Caisse_Id, Caisse_Lib, Caisse_Ouvert, Caisse_Num) "
        Sql &= "VALUES ("
        Sql &= Caisse_ID.ToString & ", "
        ' The values are read from the last row of grdCaisse. Only Caisse_Lib passes through
        ' ToTxtBDD; Caisse_Ouvert and Caisse_Num are appended as their raw cell values.
        Sql &= Conversion.Convert.ToTxtBDD(grdCaisse.Rows(grdCaisse.Rows.Count - 1).Cells("Caisse_Lib").Text) & ", "
        Sql &= grdCaisse.Rows(grdCaisse.Rows.Count - 1).Cells("Caisse_Ouvert").Value & ", "
        Sql &= grdCaisse.Rows(grdCaisse.Rows.Count - 1).Cells("Caisse_Num").Text & " "
        Sql &= ")"
        If Not BDD.ExecuteInsert(Sql, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            GoTo Fin
        End If

        Sql = "INSERT INTO CFT_Ecran "
        Sql &= "(Ecran_Id, Ecran_Num, Ecran_Lib, Caisse_Id) "
        Sql &= "VALUES ("
        Sql &= "NextId('CFT_Ecran'), "
        Sql &= "0,"
        Sql &= "'Ecran0', "
        Sql &= Caisse_ID.ToString & ")"
        If Not BDD.ExecuteInsert(Sql, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            GoTo Fin
        End If

        'Validation de Transaction
        If Not BDD.CommitTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            GoTo Fin
        End If
        If Not BDD.Close() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            GoTo Fin
        End If
        UpdateAppli()
        SelectListeCaisse()
Fin:
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Writes back only the grid rows whose data changed, each with its own UPDATE and no
    ''' transaction. An error stops at that row, while earlier rows stay updated and the grid is not
    ''' reloaded.
    ''' </summary>
    Private Sub UpdateCaisse()
        Dim Sql As String
        Dim i As Integer

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            GoTo Fin
        End If

        For i = 0 To grdCaisse.Rows.Count - 1
            ' Untouched rows send no SQL at all.
            If grdCaisse.Rows(i).DataChanged Then
                Sql = "UPDATE CFT_Caisse "
                Sql &= "SET "
                Sql &= "Caisse_Lib = " & Conversion.Convert.ToTxtBDD(grdCaisse.Rows(i).Cells("Caisse_Lib").Text) & ", "
                Sql &= "Caisse_Ouvert = " & grdCaisse.Rows(i).Cells("Caisse_Ouvert").Text & ", "
                Sql &= "Caisse_Num = " & grdCaisse.Rows(i).Cells("Caisse_Num").Text & " "
                Sql &= "WHERE Caisse_Id = " & grdCaisse.Rows(i).Cells("Caisse_Id").Text & " "
                If Not BDD.ExecuteUpdate(Sql, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    GoTo Fin
                End If
            End If
        Next
        If Not BDD.Close() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            GoTo Fin
        End If
        SelectListeCaisse()
Fin:
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)

    End Sub

    ''' <summary>
    ''' Deletes the caisse of the first selected grid row, so at least one row must be selected.
    ''' Unlike the other operations, it calls ExecuteDelete without Open/Close or a transaction.
    ''' Afterwards UpdateAppli recounts the caisses before the grid reloads.
    ''' </summary>
    Private Sub DeleteCaisse()
        Dim Sql As String

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        Sql = "DELETE "
        Sql &= "FROM CFT_Caisse "
        Sql &= "WHERE Caisse_Id = " & grdCaisse.Selected.Rows(0).Cells("Caisse_Id").Text & " "
        If Not BDD.ExecuteDelete(Sql) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            GoTo Fin
        End If
        UpdateAppli()
        SelectListeCaisse()
Fin:
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

    Private Sub ModifGridCaisse()
        Dim idx As Integer
        Dim GridBand As Infragistics.Win.UltraWinGrid.UltraGridBand

        GridBand = grdCaisse.Bands(0)
        For idx = 0 To grdCaisse.Bands(0).Columns.Count - 1
            ' Each header caption comes from rmLibelle under the key Name plus "." plus the column
            ' key. For example, the column Caisse_Lib is looked up as Name & ".Caisse_Lib".
            GridBand.Columns(idx).Header.Caption = rmLibelle.GetString(Name & "." & grdCaisse.Bands(0).Columns(idx).Key)
        Next

        With GridBand
            .Columns("Caisse_Id").Hidden = True
            .Columns("Caisse_Ouvert").Hidden = True
            .Columns("Caisse_Lib").MaxLength = 20
            .Columns("Caisse_Num").Style = CType(32, Infragistics.Win.UltraWinGrid.ColumnStyle)
            ' Caisse_Num is restricted to 1 through 99 and entered through the two-digit mask
            ' "nn". Its width is fixed at 80, while the other columns are resized by AutoFitStyle.
            .Columns("Caisse_Num").MaxValue = 99
            .Columns("Caisse_Num").MinValue = 1
            .Columns("Caisse_Num").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
            .Columns("Caisse_Num").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
            .Columns("Caisse_Num").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
            .Columns("Caisse_Num").MaskInput = "nn"
            .Columns("Caisse_Num").Width = 80
        End With
        grdCaisse.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
    End Sub

    ''' <summary>
    ''' Checks the whole grid before saving. Every row needs a non-blank Caisse_Lib, and no two rows
    ''' may share a Caisse_Num. The first failure puts the focus on the failing cell and returns
    ''' False. An empty grid returns True.
    ''' </summary>
    Private Function IsSaisieValideCaisse() As Boolean
        Dim idx As Integer
        Dim idxbis As Integer
        Dim grw As Infragistics.Win.UltraWinGrid.UltraGridRow = Nothing

        For idx = 0 To grdCaisse.Rows.Count - 1
            grw = grdCaisse.Rows(idx)
            If grw.Cells("Caisse_Lib").Text.Trim = String.Empty Then
                grdCaisse.CellFocus(idx, "Caisse_Lib")
                Return False
            End If
            ' Each row is compared only with the rows after it. For numbers 3, 5, 3 the check
            ' matches row 0 with row 2 and focuses row 0's cell. Numbers are compared as cell
            ' text.
            For idxbis = idx + 1 To grdCaisse.Rows.Count - 1
                If grw.Cells("Caisse_Num").Text = grdCaisse.Rows(idxbis).Cells("Caisse_Num").Text Then
                    grdCaisse.CellFocus(grw.Cells("Caisse_Num"), "Ce numéro de caisse est déjà utilisé.")
                    Return False
                End If
            Next
        Next
        Return True
    End Function

    ''' <summary>
    ''' Counts every CFT_Caisse row and stores the count in Appli_Nb_Bornes_Used of the TSF_Appli
    ''' row with Appli_Id 3. It is called after each insert and delete so the stored count follows
    ''' the table.
    ''' </summary>
    Private Sub UpdateAppli()
        Dim ds As DataSet
        Dim nb As Integer
        Dim Sql As String

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            GoTo Fin
        End If
        ds = New DataSet
        Sql = "SELECT COUNT(*) AS NbBornes "
        Sql &= "FROM CFT_Caisse "
        If Not BDD.ExecuteSelect(Sql, "Nb", ds, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            GoTo Fin
        End If
        ' COUNT(*) always returns one row, so Rows(0) is present even when the table is empty; nb
        ' is then 0.
        nb = CInt(ds.Tables(0).Rows(0)("NbBornes"))

        Sql = "UPDATE TSF_Appli "
        Sql &= "SET "
        Sql &= "Appli_Nb_Bornes_Used = " & nb & " "
        Sql &= "WHERE Appli_Id = " & 3 & " "
        If Not BDD.ExecuteUpdate(Sql, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            GoTo Fin
        End If


        If Not BDD.Close() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            GoTo Fin
        End If
Fin:
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub
#End Region

#Region "Configuration Ticket"
    Private Sub ChargeTabPageConfigurationTicket()
        BoutonsTicket.AccesBoutons(VELRELIA.Global.Droit.Configuration)
        BoutonsTicket.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun

        ' The label title is shown only when cboEtab is visible after Init.
        cboEtab.Init()
        lblTitreEtab.Visible = cboEtab.Visible

    End Sub

    ''' <summary>
    ''' Loads the CFT_Config row for the establishment selected in cboEtab. When there is no row,
    ''' Config_Id is set to 0 and every control is reset to empty, 0 or unchecked.
    ''' </summary>
    Private Sub SelectConfig()
        Dim Sql As String
        Dim ds As DataSet
        Dim curLine As DataRow

        Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        Sql = "SELECT * "
        Sql &= " FROM CFT_Config "
        Sql &= " WHERE Etab_Id = " & cboEtab.Value & " "
        ds = New DataSet
        If Not BDD.ExecuteSelect(Sql, "Liste", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            GoTo Fin
        End If
        If ds.Tables(0).Rows.Count > 0 Then
            ' Only the first returned row is used. Null header, footer and counter values become
            ' empty text or 0, while the four flags are converted with CBool directly.
            curLine = ds.Tables(0).Rows(0)
            Config_Id = CInt(curLine("Config_Id"))
            txtConfigEntete.Text = IIf(IsDBNull(curLine("Config_Entete")), "", curLine("Config_Entete"))
            txtConfigPied.Text = IIf(IsDBNull(curLine("Config_Pied")), "", curLine("Config_Pied"))
            txtConfigNumTicket.Text = IIf(IsDBNull(curLine("Config_Num_Ticket")), 0, curLine("Config_Num_Ticket"))
            txtConfigNumReleve.Text = IIf(IsDBNull(curLine("Config_Num_Releve")), 0, curLine("Config_Num_Releve"))
            chkConfigDataEtab.Checked = CBool(curLine("Config_Data_Etab"))
            chkConfigDataHote.Checked = CBool(curLine("Config_Data_Hote"))
            chkConfigCoupeTotal.Checked = CBool(curLine("Config_Coupe_Total"))
            chkConfigImprimeTva.Checked = CBool(curLine("Config_ImprimeTva"))
        Else
            Config_Id = 0
            txtConfigEntete.Text = ""
            txtConfigPied.Text = ""
            txtConfigNumTicket.Text = 0
            txtConfigNumReleve.Text = 0
            chkConfigDataEtab.Checked = False
            chkConfigDataHote.Checked = False
            chkConfigCoupeTotal.Checked = False
            chkConfigImprimeTva.Checked = False
        End If
Fin:
        ' Only this line assigns Cursor.Current; the Curseur call at the top of the method does
        ' not change the cursor.
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

#End Region

End Class
