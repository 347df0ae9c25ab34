' Rebuilds the button screens of one caisse from the Famille rows the user checks. Load fills
' cboCaisse and the grid of top-level families; the user orders the grid rows with cmdUp/cmdDown
' and confirms with cmdOk. OrganizeBouton then runs in a single transaction. It deletes the
' CFT_Ecran rows of the selected caisse, reads the articles of the checked families and their
' subfamilies, and calls NewEcran whenever a new screen is needed. It then inserts one
' CFT_ArticleEcran row per article. Grid row order decides screen numbers and button indices, so
' user sorting is blocked.
Option Strict Off
Option Explicit On
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Affichage
Imports VELRELIA.Global
Imports VELRELIA.ControlsLook
Imports System.Windows.Forms.Application
Imports System.Windows.Forms.MessageBox
Imports VELRELIA.Conversion
Imports Infragistics.Win.UltraWinGrid

Public Class frmCafetPlaceBouton
    Inherits VELRELIA.Forms.PopupTS
    Private rmLibelle As New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSResto", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmMessage As New Resources.ResourceManager("VELRELIA.Ressources.Message_TSResto", GetType(VELRELIA.Ressources.Ressources).Assembly)

#Region "Load, KeyPress"
    Private Sub frmCafetPlaceBouton_Load(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles Me.Load

        'on met l'image en tete
        Me.Image = VELRELIA.Graphisme.Image.GetFromRessource("VELRELIA.Ressources.configcafet.png")
        Me.cmdOk.AccesBoutons(Droit.DroitCAFET_PlaceBouton)
       
        ' ModifComboCaisse selects the first caisse, so cboCaisse.Value holds a Caisse_Id before
        ' OrganizeBouton puts it into its SQL.
        SelectComboCaisse()
        SelectListeFamille()
    End Sub

    Private Sub frmCafetPlaceBouton_KeyDown(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                Me.Close()
        End Select
    End Sub
#End Region

    ''' <summary>
    ''' Header sorting is cancelled because OrganizeBouton numbers screens and buttons in the
    ''' displayed row order. Only cmdUp and cmdDown may change that order.
    ''' </summary>
    Private Sub grdFamille_BeforeSortChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeSortChangeEventArgs) Handles grdFamille.BeforeSortChange
        e.Cancel = True : Exit Sub
    End Sub

    Private Sub cmdUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUp.Click
        ' Only the first selected row moves. The Index > 0 test stops the top row from moving
        ' further up.
        If grdFamille.Selected.Rows.Count > 0 AndAlso grdFamille.Selected.Rows(0).Index > 0 Then
            Dim grd As UltraGridRow = grdFamille.Selected.Rows(0)
            grdFamille.Rows.Move(grd, grd.Index - 1)
        End If
    End Sub

    Private Sub cmdDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDown.Click
        ' Mirrors cmdUp: the last row, at index Rows.Count - 1, cannot move down.
        If grdFamille.Selected.Rows.Count > 0 AndAlso grdFamille.Selected.Rows(0).Index < grdFamille.Rows.Count - 1 Then
            Dim grd As UltraGridRow = grdFamille.Selected.Rows(0)
            grdFamille.Rows.Move(grd, grd.Index + 1)
        End If
    End Sub

    Private Sub cmdOk_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles cmdOk.Click

        Dim MsgOrg As String

        ' The handler returns without prompting when grdFamille.NbSelect is not positive.
        If grdFamille.NbSelect <= 0 Then Exit Sub

        MsgOrg = rmMessage.GetString("frmCafet.MsgBoxOrganizeBouton")
        ' The resource message has a [CAISSE] placeholder, which gets the caisse label as shown in
        ' the combo.
        MsgOrg = MsgOrg.Replace("[CAISSE]", cboCaisse.Text)
        If MessageBox.Show(MsgOrg, Application.ProductName, _
            MessageBoxButtons.YesNo, MessageBoxIcon.Warning) _
            = Windows.Forms.DialogResult.Yes Then

            Call OrganizeBouton()
        End If
    End Sub

#Region " Selection de la liste des familles"

    Private Sub SelectListeFamille()
        Dim strSQL As String

        Windows.Forms.Cursor.Current = Curseur(Curseurs.Wait)

        strSQL = "SELECT Famille_Id, Famille_Lib "
        strSQL = strSQL & "FROM CFT_Famille "
        ' Only families with no parent are listed. Subfamilies are reached through their parent in
        ' OrganizeBouton's article query.
        strSQL = strSQL & "WHERE Famille_Famille_Id IS Null "
        strSQL = strSQL & "ORDER BY Famille_Lib "
        grdFamille.Charger(strSQL, "frmCafet", rmLibelle)
        ModifGridFamille()

        Windows.Forms.Cursor.Current = Curseur(Curseurs.Default)

    End Sub

#End Region

    Private Sub ModifGridFamille()
        Dim Band As UltraGridBand

        Band = grdFamille.Bands(0)
        ' The column is hidden but still loaded, because OrganizeBouton reads Famille_Id from each
        ' checked row to filter the articles.
        Band.Columns.Item("Famille_Id").Hidden = True
        grdFamille.AutoFitStyle = AutoFitStyle.ResizeAllColumns
    End Sub

#Region "Selection de la liste des caisses"

    Private Sub SelectComboCaisse()
        Dim myDs As New DataSet
        Dim strSQL As String

        Windows.Forms.Cursor.Current = Curseur(Curseurs.Wait)

        strSQL = "SELECT Caisse_Id, Caisse_Lib, Caisse_Ouvert, Caisse_Num"
        strSQL &= " FROM CFT_Caisse "
        strSQL &= " ORDER BY Caisse_Num "

        If BDD.ExecuteSelect(strSQL, "Caisse", myDs) = False Then
            Call MessageBox.Show(BDD.ErrorMessage, Application.ProductName, _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If


        cboCaisse.DataSource = myDs
        cboCaisse.ValueMember = "Caisse_Id"
        cboCaisse.DisplayMember = "Caisse_Lib"

        ModifComboCaisse()

        Windows.Forms.Cursor.Current = Curseur(Curseurs.Default)
    End Sub
#End Region

    Private Sub ModifComboCaisse()
        Dim Band As UltraGridBand

        Band = cboCaisse.DisplayLayout.Bands(0)
        Band.Columns("Caisse_Lib").Header.Caption = rmLibelle.GetString("frmCafet.caisse_lib")
        Band.Columns("Caisse_Ouvert").Header.Caption = rmLibelle.GetString("frmCafet.caisse_ouvert")
        Band.Columns("Caisse_Num").Header.Caption = "N°"
        Band.Columns.Item("Caisse_Id").Hidden = True
        Band.Columns("Caisse_Num").Width = 40
        ' Caisse_Lib takes the combo width minus the Caisse_Ouvert width, and the fixed 40 of
        ' Caisse_Num is not subtracted. With a combo of 300 and Caisse_Ouvert at 80, Caisse_Lib
        ' becomes 220.
        Band.Columns("Caisse_Lib").Width = cboCaisse.Width - (Band.Columns("Caisse_Ouvert").Width)
        Band.Columns("Caisse_Num").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center

        If cboCaisse.Rows.Count > 0 Then
            cboCaisse.SelectedRow = cboCaisse.Rows(0)
        End If
    End Sub

#Region "Ajour des articles à un écran "
    Private Sub OrganizeBouton()
        Dim r0 As Int32
        Dim ds As New DataSet
        Dim dsArt As DataSet
        Dim LastNumEcran As Integer
        Dim intNewEcran As Integer
        ' Starting above the 35 limit makes the first family with articles always open a screen,
        ' even when chkEcranParFamille is unchecked.
        Dim numBouton As Integer = 100
        Dim rowArt() As DataRow
        Dim i As Int32
        Dim strSQL As String
        Dim MotCrt As String
        Dim hColumn As UltraGridRow

        ' Valeur is placed as-is inside the two IN (...) lists below. An empty value ends the
        ' method before the connection is opened.
        MotCrt = grdFamille.Valeur
        If MotCrt = "" Then Exit Sub

        Windows.Forms.Cursor.Current = Curseur(Curseurs.Wait)

        If BDD.Open = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If BDD.BeginTransaction(False) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        'On efface ce qui existe deja pour cette caisse
        strSQL = " DELETE "
        strSQL &= " FROM CFT_Ecran"
        strSQL &= " WHERE Caisse_Id = " & cboCaisse.Value
        If BDD.ExecuteDelete(strSQL, False) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        'on selection les articles des familles sélectionnées
        strSQL = " SELECT Article_Id, COALESCE(Famille_Famille_Id, CFT_Article.Famille_Id) As Famille_Id"
        strSQL &= " FROM CFT_Article "
        strSQL &= " LEFT JOIN CFT_Famille ON CFT_Article.Famille_Id = CFT_Famille.Famille_Id"
        strSQL &= " WHERE CFT_Article.Famille_Id In (" & MotCrt & ")"
        strSQL &= " OR CFT_Article.Famille_Id In (SELECT Famille_Id"
        strSQL &= " FROM CFT_Famille "
        strSQL &= " WHERE Famille_Famille_Id In (" & MotCrt & "))"
        If BDD.ExecuteSelect(strSQL, "Article", ds) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        dsArt = New DataSet
        ' LastNumEcran holds the Ecran_Id of the screen currently being filled. It is set by the
        ' first NewEcran call before any insert uses it.
        LastNumEcran = -1

        'Ajout des articles sur le(s) écran(s)
        For r0 = 0 To grdFamille.Rows.Count - 1
            hColumn = grdFamille.Rows(r0)
            If grdFamille.RowChecked(hColumn) Then

                rowArt = ds.Tables(0).Select("Famille_Id = " & hColumn.Cells("Famille_Id").Value)

                If rowArt.Length > 0 Then

                    ' The limit is checked only before each family, not per article, so one
                    ' family's articles always share a screen. For example, family A has 30
                    ' articles and gets indices 0..29. Family B then has 10, and 30 ≤ 35, so it
                    ' continues on the same screen at 30..39. The next family sees 40 > 35 and
                    ' opens a new screen.
                    If numBouton > 35 OrElse chkEcranParFamille.Checked = True Then

                        'Ajout d'un écran
                        LastNumEcran = NewEcran(intNewEcran, hColumn.Cells("Famille_Lib").Text)
                        ' A failed NewEcran jumps to Fermeture, which skips CommitTransaction and
                        ' goes straight to closing the connection.
                        If LastNumEcran = -1 Then GoTo Fermeture
                        ' intNewEcran starts at the Integer default of 0, so the screens of the
                        ' caisse are numbered 0, 1, 2… in creation order. Each screen is labelled
                        ' with the family that opened it.
                        intNewEcran = intNewEcran + 1
                        numBouton = 0
                    End If

                    'on ajoute les articles au dernier écran
                    For i = 0 To rowArt.Length - 1
                        strSQL = " INSERT INTO CFT_ArticleEcran"
                        strSQL &= " (ArticleEcran_Id, Article_Id, Ecran_Id, ArticleEcran_Index_Bouton"
                        strSQL &= " ) VALUES ( "
                        ' The row id comes from the NextId function evaluated in the insert
                        ' itself, while Ecran_Id in NewEcran is fetched beforehand because the
                        ' caller needs it.
                        strSQL &= " NextId('CFT_ArticleEcran'),"
                        strSQL &= rowArt(i)("Article_Id") & ","
                        strSQL &= LastNumEcran & ","
                        strSQL &= numBouton
                        strSQL &= ")"
                        If BDD.ExecuteInsert(strSQL, False) = False Then
                            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If
                        numBouton = numBouton + 1
                    Next
                End If
            End If
        Next

        ' The commit is reached only after the delete and every screen and button insert have
        ' succeeded.
        If BDD.CommitTransaction(False) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

Fermeture:
        If BDD.Close = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Windows.Forms.Cursor.Current = Curseur(Curseurs.Default)

    End Sub
#End Region

    ''' <summary>
    ''' Reserves an id with NextId('CFT_Ecran') and inserts the screen row for the current caisse,
    ''' then returns that id. It returns -1 if either step fails, and OrganizeBouton treats -1 as a
    ''' signal to stop.
    ''' </summary>
    Private Function NewEcran(ByVal NumEcran As Integer, ByVal Famille_Lib As String) As Integer
        Dim ds As New DataSet
        Dim newEcran_Id As Integer
        Dim strSQL As String

        If BDD.ExecuteStoredProcedure("SELECT NextId('CFT_Ecran')", ds, False) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

        ' The id is read from the first column of the first row returned by the NextId query.
        newEcran_Id = ds.Tables(0).Rows(0).Item(0)

        strSQL = " INSERT INTO CFT_Ecran"
        strSQL &= " (Ecran_Id, Ecran_Num, Ecran_Lib, Caisse_Id"
        strSQL &= " ) VALUES ( "
        strSQL &= newEcran_Id & ","
        strSQL &= NumEcran & ","
        ' The label is a text value and goes through Convert.ToTxtBDD, while the numeric ids are
        ' concatenated directly.
        strSQL &= VELRELIA.Conversion.Convert.ToTxtBDD(Famille_Lib) & ","
        strSQL &= cboCaisse.Value
        strSQL &= ")"

        If BDD.ExecuteInsert(strSQL, False) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

        Return newEcran_Id

    End Function


End Class
