' Maintains three bank reference tables on the tabs of tabBanque, one grid and one button bar per
' tab: paying institutions (TSC_EtabPayeur), clearing places (TSC_LieuCompens) and account-holding
' institutions (TSC_EtabTeneurCompte). A tab's Tag records whether its grid has been filled, so
' ChargeTabBanque loads each tab through its ChargeTabPage and SelectListe methods on its first
' visit only. Button-bar events switch the grid's ModeEdit and call ModeControlBanque. Validation
' runs the tab's IsSaisieValide check, then its Insert or Update SQL, and reloads the grid from
' the database. Deletion first asks IsSupprimable whether any row in a referencing table still
' points at the record. Paying-institution rows also hold a logo file path whose image can be
' shown in an unbound grid column.
Imports VELRELIA.Affichage
Imports VELRELIA.ControlsLook
Imports VELRELIA.[Global]
Imports VELRELIA.Forms

Imports System.Resources

''' <summary>
''' Entry point is the ChargeFeuille override, which loads the first tab and shows the form. Every
''' database access goes through BDD, whose Execute methods return False on failure and expose the
''' text in BDD.ErrorMessage; each caller shows that text and stops.
''' </summary>
Public Class frmBanque
    
    Inherits FormTS
    '   Gère la multilangue
    Private rmMessage As New Resources.ResourceManager("VELRELIA.Ressources.Message_TSCompta", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Holds the column captions and the placeholder text shown in an empty logo-path cell, under
    ''' keys of the form Me.Name &amp; "." &amp; lowercase column key.
    ''' </summary>
    Private rmLibelle As New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSCompta", GetType(VELRELIA.Ressources.Ressources).Assembly)


#Region "Declarations"


    ''' <summary>
    ''' Called by ChargeFeuille after the first tab is loaded: every tab is flagged as not loaded,
    ''' then the current one as loaded, so each other tab fills its grid on its first selection.
    ''' </summary>
    Private Sub ResetTab()

        Dim MyTab As Infragistics.Win.UltraWinTabControl.UltraTab

        For Each MyTab In Me.tabBanque.Tabs

            MyTab.Tag = False

        Next

        Me.tabBanque.SelectedTab.Tag = True
    End Sub
#End Region

#Region "Gestion Tab"
    Private Sub tabBanque_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tabBanque.SelectedTabChanged
        ' Nothing covers a tab that has never been touched, and False covers one reset by
        ' ResetTab; a True tag means the grid is already filled and is not reloaded.
        If Me.tabBanque.SelectedTab.Tag Is Nothing Or Me.tabBanque.SelectedTab.Tag = False Then
            ChargeTabBanque()
        End If
    End Sub

    ''' <summary>
    ''' Dispatches the load by tab key and always finishes in view mode, whichever tab was loaded.
    ''' </summary>
    Private Sub ChargeTabBanque()
        Dim MyTabKey As String

        ' Flagged before loading so that a later return to this tab does not query the database
        ' again.
        Me.tabBanque.SelectedTab.Tag = True
        MyTabKey = Me.tabBanque.SelectedTab.Key

        ' These keys must match the tab keys of tabBanque and the "EtabPayeur" key tested in
        ' ModeControlBanque; an unknown key loads nothing but still ends in view mode.
        Select Case MyTabKey

            Case "EtabPayeur"
                ChargeTabPageEtabPayeur()
            Case "LieuComp"
                ChargeTabPageLieuComp()
            Case "EtabTeneurCompte"
                ChargeTabPageEtabTeneurCompte()

        End Select

        ' Leaves the form in view mode after any load, which also restores the plain path column
        ' on the paying-institution tab.
        ModeControlBanque(False)

    End Sub

#End Region


#Region "Etab Payeur"

#Region "Evènements"

    ''' <summary>
    ''' Delete on the logo cell clears the image and puts the placeholder text back into the path
    ''' cell; Insert and Update turn that placeholder into an empty path in the database.
    ''' </summary>
    Private Sub grdEtabPayeur_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdEtabPayeur.KeyDown

        ' Annule le chemin de l'image lors de l'utilisation de la touche supprimer
        If e.KeyCode = Keys.Delete And Not Me.grdEtabPayeur.ActiveCell Is Nothing Then
            If Me.grdEtabPayeur.ActiveCell.Column.Key.ToLower = "etabpayeur_logo" Then
                Me.grdEtabPayeur.ActiveCell.Value = Nothing

                Me.grdEtabPayeur.ActiveCell.Row.Cells("EtabPayeur_Chemin").Value = Me.rmLibelle.GetString(Me.Name & ".etabpayeur_select_logo")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Raised by the button that ActivateCellButon places in the path column during editing; it
    ''' lets the user choose an image file for the row's logo.
    ''' </summary>
    Private Sub grdEtabPayeur_ClickCellButton(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdEtabPayeur.ClickCellButton
        Dim dialog As New OpenFileDialog
        Dim monfichier As String = ""

        Try
            ' Only .bmp, .jpg and .gif files are offered, and only one at a time.
            dialog.Filter = "Images (*.jpg;*.gif;*.bmp)|*.BMP;*.JPG;*.GIF"
            dialog.Multiselect = False

            ' The cell text is either a previous path or the placeholder; the dialog starts in
            ' that path's directory only when that directory exists, and any exception, including
            ' one from an unusable path, ends in the Catch message box.
            If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(e.Cell.Text.ToString())) Then
                dialog.InitialDirectory = System.IO.Path.GetDirectoryName(e.Cell.Text.ToString())
            End If

            If (dialog.ShowDialog() = DialogResult.OK) Then
                monfichier = dialog.FileName.ToString

                ' The path is written to the cell only when InsertCellImage reports success, so
                ' the visible path and the loaded image stay in step.
                If Me.grdEtabPayeur.InsertCellImage(e.Cell.Row.Cells("EtabPayeur_Logo"), monfichier) Then
                    e.Cell.Value = monfichier
                End If

            End If

        Catch ex As Exception

            MessageBox.Show(ex.Message)

        End Try
    End Sub

#End Region


#Region "ModifCellule"

    ' Appelé par la feuille
    Private Sub BoutonsEtabPayeur_AjouterClick() Handles BoutonsEtabPayeur.AjouterClick
        ' AddNew appends the new row at the end of the band; InsertEtabPayeur later reads the last
        ' row, so the new record must remain last until validation.
        Me.grdEtabPayeur.ModeEdit = ControlsLook.ModeEdit.Ajout

        Me.grdEtabPayeur.Bands(0).AddNew()


        ' On force l'activation du btn
        Me.grdEtabPayeur.CellFocus(Me.grdEtabPayeur.Rows.Count - 1, 1)
        ' A new paying institution starts out active; the user can untick it before validating.
        Me.grdEtabPayeur.Rows(Me.grdEtabPayeur.Rows.Count - 1).Cells("etabpayeur_actif").Value = True

        ModeControlBanque(True)
    End Sub

    ''' <summary>
    ''' Rows are edited in place; UpdateEtabPayeur later writes every row whose DataChanged flag is
    ''' set.
    ''' </summary>
    Private Sub BoutonsEtabPayeur_ModifierClick() Handles BoutonsEtabPayeur.ModifierClick
        Me.grdEtabPayeur.ModeEdit = ControlsLook.ModeEdit.Modification

        ' On force l'activation du btn
        ModeControlBanque(True)
    End Sub

    ''' <summary>
    ''' Works on the first selected row only, with three outcomes: deletion after confirmation, a
    ''' refusal message when the record is still referenced, or a request to select a row.
    ''' </summary>
    Private Sub BoutonsEtabPayeur_SupprimerClick() Handles BoutonsEtabPayeur.SupprimerClick

        If Me.grdEtabPayeur.Selected.Rows.Count > 0 Then
            ' When the reference query itself fails, IsSupprimableEtabPayeur returns False, so its
            ' error box is followed by the refusal message.
            If IsSupprimableEtabPayeur() Then
                If MessageBox.Show(Me.rmMessage.GetString(Me.Name & ".MsgBoxSupprEtabPayeur") & " '" & Me.grdEtabPayeur.Selected.Rows(0).Cells("etabpayeur_lib").Text & "' ?", _
                                 Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                    Call DeleteEtabPayeur()
                End If
            Else
                MessageBox.Show(Me.rmMessage.GetString(Me.Name & ".MsgBoxNonSupprEtabPayeur"), _
                             Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else
            MessageBox.Show(Me.rmMessage.GetString(Me.Name & ".MsgBoxSelectEtabPayeur"), _
                             Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If


    End Sub

    ''' <summary>
    ''' The mode is read from the button bar rather than from the grid, so Insert or Update follows
    ''' the button the user pressed.
    ''' </summary>
    Private Sub BoutonsEtabPayeur_ValiderClick() Handles BoutonsEtabPayeur.ValiderClick

        If IsSaisieValideEtabPayeur() = True Then

            If Me.BoutonsEtabPayeur.ModeEdit = ControlsLook.ModeEdit.Ajout Then
                Call InsertEtabPayeur()
            ElseIf Me.BoutonsEtabPayeur.ModeEdit = ControlsLook.ModeEdit.Modification Then
                Call UpdateEtabPayeur()
            End If

            ' Back to view mode only after the save path has run; Insert and Update have already
            ' reloaded the grid when they succeed.
            Me.grdEtabPayeur.ModeEdit = ControlsLook.ModeEdit.Visualisation

            ' Force le repositionement correct
            ModeControlBanque(False)
        Else
            ' On invalid input the grid keeps its edit mode and the button bar receives the
            ' failure through its Cancel flag; the focused cell or warning comes from
            ' IsSaisieValideEtabPayeur.
            Me.BoutonsEtabPayeur.Cancel = True
        End If
    End Sub

    Private Sub BoutonsEtabPayeur_AnnulerClick() Handles BoutonsEtabPayeur.AnnulerClick
        ' Cancelling discards unsaved edits by reloading the grid from the database rather than
        ' undoing cell by cell.
        Me.grdEtabPayeur.ModeEdit = ControlsLook.ModeEdit.Visualisation

        ' On désactive le btn
        ActivateCellButon(False)

        Call SelectListeEtabPayeur()
        ModeControlBanque(False)
    End Sub


    ' Affiche la liste des hotes qui utilisent cet établissement payeur
    Private Sub cmdListeHoteEtabPayeur_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdListeHoteEtabPayeur.Click
        ' Builds one comma-joined list of the ids of hosts whose RIB uses the selected paying
        ' institution, then opens the host list form on it, or reports that the institution is
        ' unused.
        If grdEtabPayeur.Selected.Rows.Count > 0 Then


            Dim dstHote As New DataSet
            Const strPGMName As String = "cmdListeHoteEtabPayeur_Click"


            Dim strSQL As String

            '   Chargement de la liste des hôtes
            strSQL = "  SELECT COALESCE(GROUP_CONCAT(DISTINCT TSF_Hote.Hote_Id::text), '') AS ListeHotes"
            strSQL &= " FROM TSF_Hote"
            strSQL &= "   INNER JOIN TSC_HoteRib ON TSC_HoteRib.Hote_Id = TSF_Hote.Hote_Id"
            ' The id is taken from the text of the selected row's hidden id cell.
            strSQL &= " WHERE EtabPayeur_Id = " & Me.grdEtabPayeur.Selected.Rows(0).Cells("EtabPayeur_Id").Text


            ' Effectue une sélection
            If BDD.ExecuteSelect(strSQL, "ListeHotes", dstHote) = False Then

                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

                Exit Sub
            End If

            With dstHote
                ' The aggregate returns one row; both the row count and a non-empty trimmed list
                ' are checked before the list form is opened.
                If .Tables(0).Rows.Count > 0 Then
                    If .Tables(0).Rows(0).Item("ListeHotes").ToString.Trim.Length > 0 Then
                        Dim MyListeHote As New frmHoteListe

                        ' The list form opens as an MDI child of fMain and receives the id list
                        ' and a caption naming the institution before ChargeFeuille is called on
                        ' it.
                        MyListeHote.MdiParent = fMain
                        MyListeHote.HoteId_List = .Tables(0).Rows(0).Item("ListeHotes").ToString.Trim
                        MyListeHote.Titre = "Liste des hôtes utilisant l'établissement payeur '" & Me.grdEtabPayeur.Selected.Rows(0).Cells("EtabPayeur_Lib").Text & "'."
                        MyListeHote.ChargeFeuille()

                        ' Leaves before the "not used" message, which is reached only when no host
                        ' was found.
                        Exit Sub
                    End If
                End If
            End With


            MessageBox.Show("Cet établissement payeur n'est pas utilisé.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Else
            MessageBox.Show(Me.rmMessage.GetString(Me.Name & ".MsgBoxSelectEtabPayeur"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

#End Region

#Region "Libellé"
    ''' <summary>
    ''' Resets the grid to view mode and passes the Creation right to the button bar before filling
    ''' the grid.
    ''' </summary>
    Private Sub ChargeTabPageEtabPayeur()
        Me.grdEtabPayeur.ModeEdit = ControlsLook.ModeEdit.Visualisation
        Me.BoutonsEtabPayeur.AccesBoutons(Droit.Creation)
        
        ' Chargement de la grille
        Call SelectListeEtabPayeur()

    End Sub

    ''' <summary>
    ''' Reloads the paying-institution grid from the database; every save, cancel and delete on this
    ''' tab ends here, so grid changes not yet saved are lost.
    ''' </summary>
    Private Sub SelectListeEtabPayeur()
        Dim strSQL As String = ""
        Dim dstBanque As New DataSet()

        'Change le curseur
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Patientez)

        strSQL = "  SELECT	EtabPayeur_Id,"
        strSQL &= "			EtabPayeur_Lib,"
        strSQL &= "			EtabPayeur_Code_Banque,"
        strSQL &= "			EtabPayeur_BIC,"
        ' The database column EtabPayeur_Logo holds the file path, so it is loaded as
        ' etabpayeur_chemin; the grid's own EtabPayeur_Logo column is an unbound image column
        ' added in ModifGridEtabPayeur.
        strSQL &= "			EtabPayeur_Logo As etabpayeur_chemin,"
        strSQL &= "			EtabPayeur_Actif"
        strSQL &= " FROM		TSC_EtabPayeur"
        strSQL &= " ORDER BY  EtabPayeur_Lib"

        ' Ajoute un espace visuel afin de mettre infine les modifs
        Me.grdEtabPayeur.BeginUpdate()

        ' Rempli la grille sans update
        Me.grdEtabPayeur.RempliGrid(strSQL, True, False, False, False)

        ' Modifie le header
        ModifGridEtabPayeur()

        ' Applique les modifs visuel
        Me.grdEtabPayeur.EndUpdate()

        'Change le curseur
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Applies captions, the unbound logo column, hidden columns, length limits and alignment after
    ''' every reload, since RempliGrid rebuilds the bound columns each time.
    ''' </summary>
    Private Sub ModifGridEtabPayeur()
        Dim bandBanque As Infragistics.Win.UltraWinGrid.UltraGridBand = Me.grdEtabPayeur.Bands(0)
        Dim colBanque As Infragistics.Win.UltraWinGrid.UltraGridColumn = Nothing


        ' Permet d'écrire toutes les colonnes en dur
        For Each colBanque In bandBanque.Columns
            ' Runs before the logo column is added, so only bound columns get their caption here;
            ' a key such as EtabPayeur_Lib is looked up as Me.Name & ".etabpayeur_lib".
            colBanque.Header.Caption = Me.rmLibelle.GetString(Me.Name & "." & colBanque.Key.ToLower())
        Next

        With bandBanque

            ' Rajoute l'image et la visibilité
            bandBanque.Columns.ClearUnbound()
            bandBanque.Columns.Add("EtabPayeur_Logo", Me.rmLibelle.GetString(Me.Name & ".etabpayeur_logo"))

            ' A byte-array column drawn by an image renderer, so a cell filled by InsertCellImage
            ' shows the picture instead of text.
            .Columns("EtabPayeur_Logo").DataType = GetType(System.Byte())
            .Columns("EtabPayeur_Logo").Editor = New Infragistics.Win.EmbeddableImageRenderer()

            ' The id is kept for the UPDATE, DELETE and host-list queries but never shown; the
            ' logo image and its path are hidden as well.
            .Columns("EtabPayeur_Id").Hidden = True
            .Columns("EtabPayeur_Logo").Hidden = True
            .Columns("EtabPayeur_Chemin").Hidden = True

            ' Label limited to 30 characters and BIC to 15 at input time.
            .Columns("EtabPayeur_Lib").MaxLength = 30
            .Columns("EtabPayeur_BIC").MaxLength = 15

            ' A five-position input mask on the bank code.
            .Columns("EtabPayeur_Code_Banque").MaskInput = "nnnnn"

            ' All columns are stretched to the grid's width, and header clicks sort on several
            ' columns.
            Me.grdEtabPayeur.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            .Columns("EtabPayeur_Code_Banque").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
            .Columns("EtabPayeur_BIC").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
            .Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti

        End With

        ' Traite la mise en page, avec pyjama
        Me.grdEtabPayeur.Pyjama()
        ' No row is active after loading; deletion and the host list work from the selected rows,
        ' not the active one.
        Me.grdEtabPayeur.ActiveRow = Nothing


    End Sub

    ' Modif l'affichage
    Private Sub EtabPayeurRowLayout()
        ' Places the columns in a row layout with the logo on the left and the four text cells
        ' stacked beside it, then fills each row's logo or placeholder.
        Dim bandBanque As Infragistics.Win.UltraWinGrid.UltraGridBand = Me.grdEtabPayeur.Bands(0)
        Dim colRowLayoutInfo As Infragistics.Win.UltraWinGrid.RowLayoutColumnInfo = Nothing
        Dim rowElement As Infragistics.Win.UltraWinGrid.UltraGridRow

        With bandBanque
            .Columns("etabpayeur_chemin").CellButtonAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

            .Columns("etabpayeur_chemin").CellAppearance.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter

            .Columns("etabpayeur_logo").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled

            .Columns("etabpayeur_logo").CellAppearance.ImageHAlign = Infragistics.Win.HAlign.Center
            .Columns("etabpayeur_logo").CellAppearance.ImageVAlign = Infragistics.Win.VAlign.Middle
            .Columns("etabpayeur_logo").Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center

            ' Origins and spans below take effect only with row layout switched on.
            .UseRowLayout = True

            ' Logo
            colRowLayoutInfo = .Columns("etabpayeur_logo").RowLayoutColumnInfo
            With colRowLayoutInfo
                ' The logo occupies column 0 and spans four layout rows; its 80-pixel height
                ' matches the four 20-pixel text cells at OriginX 1, OriginY 0 to 3.
                .SpanX = 1
                .SpanY = 4

                .OriginX = 0
                .OriginY = 0

                .PreferredCellSize = New System.Drawing.Size(40, 80)
            End With

            ' Libellé
            colRowLayoutInfo = .Columns("etabpayeur_lib").RowLayoutColumnInfo
            With colRowLayoutInfo
                .SpanX = 1
                .SpanY = 1

                .OriginX = 1
                .OriginY = 0

                .PreferredCellSize = New System.Drawing.Size(120, 20)
            End With

            ' Code banque
            colRowLayoutInfo = .Columns("etabpayeur_code_banque").RowLayoutColumnInfo
            With colRowLayoutInfo
                .SpanX = 1
                .SpanY = 1

                .OriginX = 1
                .OriginY = 1

                .PreferredCellSize = New System.Drawing.Size(120, 20)
            End With

            ' BIC
            colRowLayoutInfo = .Columns("etabpayeur_bic").RowLayoutColumnInfo
            With colRowLayoutInfo
                .SpanX = 1
                .SpanY = 1

                .OriginX = 1
                .OriginY = 2

                .PreferredCellSize = New System.Drawing.Size(120, 20)
            End With

            ' Chemin
            colRowLayoutInfo = .Columns("etabpayeur_chemin").RowLayoutColumnInfo
            With colRowLayoutInfo
                .SpanX = 1
                .SpanY = 1

                .OriginX = 1
                .OriginY = 3

                .PreferredCellSize = New System.Drawing.Size(120, 20)
            End With

            ' An empty path gets the placeholder text so the user sees where to click; a non-empty
            ' path is loaded as the row's image, ignoring InsertCellImage's result, and any
            ' exception ends the loop with one message box.
            Try
                For Each rowElement In Me.grdEtabPayeur.Rows
                    If rowElement.Cells("EtabPayeur_Chemin").Text = String.Empty Then
                        rowElement.Cells("EtabPayeur_Chemin").Value = Me.rmLibelle.GetString(Me.Name & ".etabpayeur_select_logo")
                    Else
                        Me.grdEtabPayeur.InsertCellImage(rowElement.Cells("EtabPayeur_Logo"), rowElement.Cells("EtabPayeur_Chemin").Text)
                    End If
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

        End With

    End Sub

    ''' <summary>
    ''' True exposes the file-picker button on the path column for the current edit mode; False
    ''' restores plain cells and row selection on click.
    ''' </summary>
    Private Sub ActivateCellButon(ByVal Value As Boolean)
        Dim colCellButon As Infragistics.Win.UltraWinGrid.UltraGridColumn = Me.grdEtabPayeur.Bands(0).Columns("etabpayeur_chemin")

        If Value Then

            ' Si en mode Modif affiche le bouton
            If Me.grdEtabPayeur.ModeEdit = ControlsLook.ModeEdit.Modification Then

                ' In Modification every row may change its logo, so the whole column shows its
                ' button permanently.
                colCellButon.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
                colCellButon.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always

            ElseIf Me.grdEtabPayeur.ModeEdit = ControlsLook.ModeEdit.Ajout Then

                ' In Ajout only the active row gets the button, which relies on AjouterClick
                ' focusing the new last row before calling ModeControlBanque(True).
                Me.grdEtabPayeur.ActiveRow.Cells("etabpayeur_chemin").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button

            End If
            ' Cells must accept clicks for editing, otherwise the cell button cannot be reached;
            ' in view mode, clicks select whole rows instead.
            Me.grdEtabPayeur.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Edit
        Else
            ' Only the column style is reset; the row-level style set in Ajout goes away when the
            ' grid is reloaded after saving or cancelling.
            colCellButon.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Edit
            colCellButon.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnMouseEnter

            Me.grdEtabPayeur.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        End If
    End Sub
#End Region

#Region "Update"
    ''' <summary>
    ''' Inserts the row AddNew appended, always read as the grid's last row; the id is produced by
    ''' the NextId SQL function called with the table name, so the grid's id cell is not used.
    ''' </summary>
    Private Sub InsertEtabPayeur()
        Dim draEtabPayeur As Infragistics.Win.UltraWinGrid.UltraGridRow = Me.grdEtabPayeur.Rows(Me.grdEtabPayeur.Rows.Count - 1)
        Dim strCP As String
        Dim strLogo As String
        Dim strSQL As String


        'Change le curseur
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Patientez)

        ' Si on a un libelle de valider
        If Convert.IsDBNull(draEtabPayeur.Cells("etabpayeur_lib").Value) Then
            Exit Sub
        ElseIf draEtabPayeur.Cells("etabpayeur_lib").Value = "" Then
            Exit Sub
        End If
        ' A null bank code becomes the SQL keyword Null; otherwise the value is concatenated
        ' unquoted. IIf evaluates both branches, which is harmless here since both only read the
        ' cell.
        strCP = IIf(Convert.IsDBNull(draEtabPayeur.Cells("etabpayeur_code_banque").Value), "Null", draEtabPayeur.Cells("etabpayeur_code_banque").Value)

        strLogo = draEtabPayeur.Cells("etabpayeur_chemin").Text

        ' The placeholder shown in empty path cells is stored as an empty path.
        If strLogo = Me.rmLibelle.GetString(Me.Name & ".etabpayeur_select_logo") Then
            strLogo = ""
        End If

        strSQL = "  INSERT INTO	TSC_EtabPayeur ("
        strSQL &= "				EtabPayeur_Id,"
        strSQL &= "				EtabPayeur_Lib,"
        strSQL &= "				EtabPayeur_Code_Banque,"
        strSQL &= "				EtabPayeur_Logo,"
        strSQL &= "				EtabPayeur_BIC,"
        strSQL &= "				EtabPayeur_Actif"
        strSQL &= " ) VALUES ( "
        strSQL &= "NextId('TSC_EtabPayeur'), "
        strSQL &= VELRELIA.Conversion.Convert.ToTxtBDD(draEtabPayeur.Cells("etabpayeur_lib").Text) & ", "
        strSQL &= strCP & ", "
        strSQL &= VELRELIA.Conversion.Convert.ToTxtBDD(strLogo) & ", "
        strSQL &= VELRELIA.Conversion.Convert.ToTxtBDD(draEtabPayeur.Cells("etabpayeur_bic").Text) & ", "
        ' VB turns the Boolean into the text True or False when concatenating, so the statement
        ' ends with, for example, "..., True) ".
        strSQL &= draEtabPayeur.Cells("etabpayeur_actif").Value & ") "

        ' inserer la ligne dans la table
        If BDD.ExecuteInsert(strSQL) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Else
            Call SelectListeEtabPayeur()
        End If

        'Change le curseur
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)

    End Sub

    ''' <summary>
    ''' Writes back every changed row between BDD.Open and BDD.Close; a failing UPDATE stops the
    ''' loop and returns without reaching BDD.Close or the reload.
    ''' </summary>
    Private Sub UpdateEtabPayeur()
        Dim drLine As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim strSQL As String
        Dim strCP As String, strLogo As String

        'Change le curseur
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Patientez)

        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

            Exit Sub
        End If

        For Each drLine In Me.grdEtabPayeur.Rows

            ' Rows that are unchanged or have a null label are skipped.
            If drLine.DataChanged And Not Convert.IsDBNull(drLine.Cells("etabpayeur_lib").Value) Then
                strCP = drLine.Cells("etabpayeur_code_banque").Text
                strLogo = drLine.Cells("etabpayeur_chemin").Text

                ' An empty bank code becomes Null, so clearing the cell empties the column; 12345
                ' would be written as EtabPayeur_Code_Banque = 12345.
                If strCP = "" Then
                    strCP = "Null"
                End If

                If strLogo = Me.rmLibelle.GetString(Me.Name & ".etabpayeur_select_logo") Then
                    strLogo = ""
                End If


                strSQL = "UPDATE TSC_EtabPayeur "
                strSQL &= "SET "
                ' The id is set to its own value and also used in the WHERE clause, so the key
                ' never changes.
                strSQL &= "EtabPayeur_Id = " & drLine.Cells("etabpayeur_id").Value & ", "
                strSQL &= "EtabPayeur_Lib = " & VELRELIA.Conversion.Convert.ToTxtBDD(drLine.Cells("etabpayeur_lib").Text) & ", "
                strSQL &= "EtabPayeur_Code_Banque = " & strCP & ", "
                strSQL &= "EtabPayeur_BIC = " & VELRELIA.Conversion.Convert.ToTxtBDD(drLine.Cells("etabpayeur_bic").Text) & ", "
                strSQL &= "EtabPayeur_Logo = " & VELRELIA.Conversion.Convert.ToTxtBDD(strLogo) & ", "
                strSQL &= "EtabPayeur_Actif = " & drLine.Cells("etabpayeur_actif").Value & " "
                strSQL &= "WHERE EtabPayeur_Id = " & drLine.Cells("etabpayeur_id").Text


                If Not BDD.ExecuteUpdate(strSQL, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

                    'Change le curseur
                    System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
                    Exit Sub
                End If
            End If

        Next

        ' Faire un commit si tt les ajouts sont ok
        If Not BDD.Close() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

            Exit Sub
        End If


        Call SelectListeEtabPayeur()

        'Change le curseur
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Deletes the first selected row by id; the caller has already confirmed and checked that no
    ''' RIB uses it.
    ''' </summary>
    Private Sub DeleteEtabPayeur()
        Dim strSQL As String

        'Change le curseur
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Patientez)

        strSQL = "  DELETE	"
        strSQL &= " FROM		TSC_EtabPayeur "
        strSQL &= " WHERE		EtabPayeur_Id = " & Me.grdEtabPayeur.Selected.Rows(0).Cells("etabpayeur_id").Text & " "

        If BDD.ExecuteDelete(strSQL) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' The reload is bracketed by ActiveRowSave and ActiveRowRestaure so the grid's
            ' position can be restored after the rows are rebuilt.
            Me.grdEtabPayeur.ActiveRowSave()
            Call SelectListeEtabPayeur()
            Me.grdEtabPayeur.ActiveRowRestaure()
        End If

        'Change le curseur
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub
#End Region

#Region "Saisie"
    ''' <summary>
    ''' Checks every row of the grid, not only changed ones, and stops at the first problem: an
    ''' empty label, or a label repeated further down.
    ''' </summary>
    Private Function IsSaisieValideEtabPayeur() As Boolean
        Dim drSelect As Infragistics.Win.UltraWinGrid.UltraGridRow = Nothing
        Dim i As Integer = 0


        For Each drSelect In Me.grdEtabPayeur.Rows

            If drSelect.Cells("EtabPayeur_Lib").Text.Trim = String.Empty Then
                Me.grdEtabPayeur.CellFocus(drSelect.Cells("EtabPayeur_Lib"), "Un libellé doit être saisi")

                Return False
            End If

            ' Each row is compared only with the rows after it, so each pair is tested once;
            ' "Banque A " and "banque a" match because both sides are trimmed and upper-cased.
            For i = drSelect.Index + 1 To Me.grdEtabPayeur.Rows.Count - 1
                If drSelect.Cells("EtabPayeur_Lib").Text.ToUpper.Trim = Me.grdEtabPayeur.Rows(i).Cells("EtabPayeur_Lib").Text.ToUpper.Trim Then
                    MessageBox.Show(Me.rmMessage.GetString(Me.Name & ".MsgBoxExisteEtabPayeur"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    drSelect.Activate()

                    Return False
                End If
            Next i

        Next drSelect

        Return True
    End Function

    ''' <summary>
    ''' A paying institution is deletable only when no TSC_HoteRib row refers to it; a failed query
    ''' is treated as not deletable.
    ''' </summary>
    Private Function IsSupprimableEtabPayeur() As Boolean
        Dim strSQL As String = ""
        Dim dstEtab As New DataSet()


        strSQL = "  SELECT * "
        strSQL &= " FROM TSC_HoteRib "
        strSQL &= " WHERE EtabPayeur_Id = " & Me.grdEtabPayeur.Selected.Rows(0).Cells("etabpayeur_id").Text

        If BDD.ExecuteSelect(strSQL, "EtabPayeurUtilise", dstEtab) = False Then

            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

            Return False
        End If

        Return (dstEtab.Tables("EtabPayeurUtilise").Rows.Count = 0)
    End Function
#End Region

#End Region

#Region "Lieu Compens"

#Region "Evènements"

    ''' <summary>
    ''' Runs when RempliGrid binds data to the clearing-place grid, so this grid is shaped here
    ''' rather than by a call after loading.
    ''' </summary>
    Private Sub grdLieuComp_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles grdLieuComp.InitializeLayout
        Dim bandLieuComp As Infragistics.Win.UltraWinGrid.UltraGridBand = Me.grdLieuComp.Bands(0)

        bandLieuComp.Columns("LieuCompens_lib").Header.Caption = Me.rmLibelle.GetString(Me.Name & ".lieucompens_lib")
        bandLieuComp.Columns("LieuCompens_Cp").Header.Caption = Me.rmLibelle.GetString(Me.Name & ".lieucompens_cp")
        bandLieuComp.Columns("LieuCompens_Actif").Header.Caption = Me.rmLibelle.GetString(Me.Name & ".lieucompens_actif")

        ' Column 0 is LieuCompens_Id, the first column of the SELECT in SelectListeLieuComp.
        bandLieuComp.Columns(0).Hidden = True
        Me.grdLieuComp.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        ' With ResizeAllColumns these widths act as proportions: the label column gets 200 parts
        ' for every 80 of the postcode column.
        Me.grdLieuComp.Bands(0).Columns("LieuCompens_lib").Width = 200
        Me.grdLieuComp.Bands(0).Columns("LieuCompens_Cp").Width = 80
        bandLieuComp.Columns("LieuCompens_lib").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending
        bandLieuComp.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti

        ' Label limited to 25 characters and postcode to 6.
        bandLieuComp.Columns("LieuCompens_lib").MaxLength = 25
        bandLieuComp.Columns("LieuCompens_Cp").MaxLength = 6

    End Sub

#Region "ModifCellule"

    ' Appelé par la feuille
    Private Sub BoutonsLieuComp_AjouterClick() Handles BoutonsLieuComp.AjouterClick

        ' As for paying institutions, the new row is appended last, receives focus and starts
        ' active; InsertLieuComp reads that last row.
        Me.grdLieuComp.ModeEdit = ControlsLook.ModeEdit.Ajout

        Me.grdLieuComp.Bands(0).AddNew()

        ' On force l'activation du btn
        Me.grdLieuComp.CellFocus(Me.grdLieuComp.Rows.Count - 1, 1)
        Me.grdLieuComp.Rows(Me.grdLieuComp.Rows.Count - 1).Cells("lieucompens_actif").Value = True

        ModeControlBanque(True)
    End Sub

    Private Sub BoutonsLieuComp_ModifierClick() Handles BoutonsLieuComp.ModifierClick
        Me.grdLieuComp.ModeEdit = ControlsLook.ModeEdit.Modification

        ' On force l'activation du btn
        ModeControlBanque(True)
    End Sub

    Private Sub BoutonsLieuComp_SupprimerClick() Handles BoutonsLieuComp.SupprimerClick

        If Me.grdLieuComp.Selected.Rows.Count > 0 Then
            If IsSupprimableLieuCompens() Then

                If MessageBox.Show(Me.rmMessage.GetString(Me.Name & ".MsgBoxSupprLieuCompens") & " '" & Me.grdLieuComp.Selected.Rows(0).Cells("lieucompens_lib").Text & "' ?", _
                                 Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                    Call DeleteLieuComp()
                End If
            Else
                MessageBox.Show(Me.rmMessage.GetString(Me.Name & ".MsgBoxNonSupprLieuCompens"), _
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else
            MessageBox.Show(Me.rmMessage.GetString(Me.Name & ".MsgBoxSelectLieuComp"), _
                                       Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    ''' <summary>
    ''' Validation comes first; a last row whose label is still DBNull is then left unsaved, and the
    ''' grid keeps its edit mode.
    ''' </summary>
    Private Sub BoutonsLieuComp_ValiderClick() Handles BoutonsLieuComp.ValiderClick
        If IsSaisieValideLieuComp() Then

            If Convert.IsDBNull(Me.grdLieuComp.Rows(Me.grdLieuComp.Rows.Count - 1).Cells("lieucompens_lib").Value) Then
                Exit Sub
            End If

            If Me.BoutonsLieuComp.ModeEdit = ControlsLook.ModeEdit.Modification Then
                Call UpdateLieuComp()
            ElseIf Me.BoutonsLieuComp.ModeEdit = ControlsLook.ModeEdit.Ajout Then
                Call InsertLieuComp()
            End If

            Me.grdLieuComp.ModeEdit = ControlsLook.ModeEdit.Visualisation

            ModeControlBanque(False)
        Else
            ' On invalid input the grid keeps its edit mode and the button bar receives the
            ' failure through its Cancel flag.
            Me.BoutonsLieuComp.Cancel = True

        End If

    End Sub

    Private Sub BoutonsLieuComp_AnnulerClick() Handles BoutonsLieuComp.AnnulerClick
        ' Cancelling discards unsaved edits by reloading from the database; this tab has no path
        ' button to reset.
        Me.grdLieuComp.ModeEdit = ControlsLook.ModeEdit.Visualisation

        Call SelectListeLieuComp()
        ModeControlBanque(False)
    End Sub


    ' Affiche la liste des hotes qui utilisent ce lieu de compensation
    Private Sub cmdListeHoteLieuComp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdListeHoteLieuComp.Click
        ' Same host lookup as for paying institutions, filtered on the clearing-place id of the
        ' selected row instead.
        If grdLieuComp.Selected.Rows.Count > 0 Then


            Dim dstHote As New DataSet
            Const strPGMName As String = "cmdListeHoteLieuComp_Click"


            Dim strSQL As String

            '   Chargement de la liste des hôtes
            strSQL = "  SELECT COALESCE(GROUP_CONCAT(DISTINCT TSF_Hote.Hote_Id::text), '') AS ListeHotes"
            strSQL &= " FROM TSF_Hote"
            strSQL &= "   INNER JOIN TSC_HoteRib ON TSC_HoteRib.Hote_Id = TSF_Hote.Hote_Id"
            strSQL &= " WHERE LieuCompens_Id = " & Me.grdLieuComp.Selected.Rows(0).Cells("lieucompens_id").Text


            ' Effectue une sélection
            If BDD.ExecuteSelect(strSQL, "ListeHotes", dstHote) = False Then

                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

                Exit Sub
            End If

            With dstHote
                If .Tables(0).Rows.Count > 0 Then
                    If .Tables(0).Rows(0).Item("ListeHotes").ToString.Trim.Length > 0 Then
                        Dim MyListeHote As New frmHoteListe

                        ' Opened as an MDI child of fMain, with the id list and a caption naming
                        ' the clearing place.
                        MyListeHote.MdiParent = fMain
                        MyListeHote.HoteId_List = .Tables(0).Rows(0).Item("ListeHotes").ToString.Trim
                        MyListeHote.Titre = "Liste des hôtes utilisant le lieu de compensation '" & Me.grdLieuComp.Selected.Rows(0).Cells("lieucompens_lib").Text & "'."
                        MyListeHote.ChargeFeuille()

                        Exit Sub
                    End If
                End If
            End With


            MessageBox.Show("Ce lieu de compensation n'est pas utilisé.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Else
            MessageBox.Show(Me.rmMessage.GetString(Me.Name & ".MsgBoxSelectLieuComp"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub


#End Region

#End Region


#Region "Libellé"
    ''' <summary>
    ''' Resets the grid to view mode and passes the Creation right to the button bar before loading.
    ''' </summary>
    Private Sub ChargeTabPageLieuComp()
        Me.grdLieuComp.ModeEdit = ControlsLook.ModeEdit.Visualisation
        Me.BoutonsLieuComp.AccesBoutons(Droit.Creation)

        ' Chargement de la grille
        Call SelectListeLieuComp()
    End Sub
    ''' <summary>
    ''' Reloads the clearing places ordered by label; captions and widths come from
    ''' grdLieuComp_InitializeLayout during RempliGrid.
    ''' </summary>
    Private Sub SelectListeLieuComp()
        Dim strSQL As String

        'Change le curseur
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Patientez)


        ' retourner la liste des lieux de compensation
        strSQL = "  SELECT	LieuCompens_Id,"
        strSQL &= "			LieuCompens_Lib,"
        strSQL &= "			LieuCompens_CP,"
        strSQL &= "			LieuCompens_Actif"
        strSQL &= " FROM		TSC_LieuCompens"
        strSQL &= " ORDER BY  LieuCompens_Lib"

        ' Ajoute un espace visuel afin de mettre infine les modifs
        Me.grdLieuComp.BeginUpdate()

        ' Rempli la grille sans update
        Me.grdLieuComp.RempliGrid(strSQL, True, False, False, False)

        ' Applique les modifs visuel
        Me.grdLieuComp.EndUpdate()

        'Change le curseur
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub
#End Region

#Region "Update"
    ''' <summary>
    ''' Inserts the last grid row, the one AddNew appended; the id comes from
    ''' NextId('TSC_LieuCompens').
    ''' </summary>
    Private Sub InsertLieuComp()

        'Change le curseur
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Patientez)

        Dim draLieuComp As Infragistics.Win.UltraWinGrid.UltraGridRow = Me.grdLieuComp.Rows(Me.grdLieuComp.Rows.Count - 1)
        Dim strSQL As String

        strSQL = "  INSERT INTO	TSC_LieuCompens ("
        strSQL &= "				LieuCompens_Id,"
        strSQL &= "				LieuCompens_Lib,"
        strSQL &= "				LieuCompens_Cp,"
        strSQL &= "				LieuCompens_Actif"
        strSQL &= " ) VALUES ( "
        strSQL &= "NextId('TSC_LieuCompens'), "
        strSQL &= VELRELIA.Conversion.Convert.ToTxtBDD(draLieuComp.Cells("LieuCompens_Lib").Text) & ", "
        ' The postcode goes through ToTxtBDD like the label, unlike the paying-institution bank
        ' code, which is concatenated unquoted.
        strSQL &= VELRELIA.Conversion.Convert.ToTxtBDD(draLieuComp.Cells("LieuCompens_Cp").Text) & ", "
        strSQL &= draLieuComp.Cells("LieuCompens_Actif").Value & ") "

        ' inserer la ligne dans la table
        If BDD.ExecuteInsert(strSQL) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Call SelectListeLieuComp()
        End If

        'Change le curseur
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Same Open, loop, Close and reload sequence as UpdateEtabPayeur; every row with DataChanged
    ''' is written, and a failing UPDATE returns before BDD.Close.
    ''' </summary>
    Private Sub UpdateLieuComp()
        Dim drLine As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim strSql As String

        'Change le curseur
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Patientez)

        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

            Exit Sub
        End If

        For Each drLine In Me.grdLieuComp.Rows

            If drLine.DataChanged() Then
                strSql = "UPDATE TSC_LieuCompens "
                strSql &= "SET "
                ' The id is rewritten with its own value, so only label, postcode and active flag
                ' really change.
                strSql &= "LieuCompens_Id = " & drLine.Cells("LieuCompens_Id").Value & ", "
                strSql &= "LieuCompens_Lib = " & VELRELIA.Conversion.Convert.ToTxtBDD(drLine.Cells("LieuCompens_Lib").Text) & ", "
                strSql &= "LieuCompens_CP = " & VELRELIA.Conversion.Convert.ToTxtBDD(drLine.Cells("LieuCompens_CP").Text) & ", "
                strSql &= "LieuCompens_Actif = " & drLine.Cells("LieuCompens_Actif").Value & " "
                strSql &= "WHERE LieuCompens_Id = " & drLine.Cells("LieuCompens_Id").Text

                If Not BDD.ExecuteUpdate(strSql, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

                    'Change le curseur
                    System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
                    Exit Sub
                End If
            End If

        Next


        ' Faire un commit si tt les ajouts sont ok
        If Not BDD.Close() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

            Exit Sub
        End If

        Call SelectListeLieuComp()

        'Change le curseur
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Deletes the first selected row by id, then reloads between ActiveRowSave and
    ''' ActiveRowRestaure.
    ''' </summary>
    Private Sub DeleteLieuComp()
        Dim strSQL As String

        'Change le curseur
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Patientez)

        strSQL = "  DELETE	"
        strSQL &= " FROM		TSC_LieuCompens "
        strSQL &= " WHERE		LieuCompens_Id = " & Me.grdLieuComp.Selected.Rows(0).Cells("lieucompens_id").Text & " "

        If BDD.ExecuteDelete(strSQL) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Me.grdLieuComp.ActiveRowSave()
            Call SelectListeLieuComp()
            Me.grdLieuComp.ActiveRowRestaure()
        End If

        'Change le curseur
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub
#End Region

#Region "Saisie"
    ''' <summary>
    ''' Same checks as for paying institutions: a non-empty label on every row, and no
    ''' case-insensitive duplicate among later rows.
    ''' </summary>
    Private Function IsSaisieValideLieuComp() As Boolean
        Dim drSelect As Infragistics.Win.UltraWinGrid.UltraGridRow = Nothing
        Dim i As Integer = 0


        For Each drSelect In Me.grdLieuComp.Rows

            If drSelect.Cells("LieuCompens_Lib").Text.Trim = String.Empty Then
                Me.grdLieuComp.CellFocus(drSelect.Cells("LieuCompens_Lib"), "Un libellé doit être saisi")

                Return False
            End If

            For i = drSelect.Index + 1 To Me.grdLieuComp.Rows.Count - 1
                If drSelect.Cells("LieuCompens_Lib").Text.ToUpper.Trim = Me.grdLieuComp.Rows(i).Cells("LieuCompens_Lib").Text.ToUpper.Trim Then
                    MessageBox.Show(Me.rmMessage.GetString(Me.Name & ".MsgBoxExisteLieuComp"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    ' Activating and selecting the first row of a duplicate pair is attempted; if
                    ' either call fails, the exception is swallowed so the function still returns
                    ' False.
                    Try
                        drSelect.Activate()

                        drSelect.Selected = True
                    Catch

                    End Try

                    Return False
                End If
            Next i

        Next drSelect

        Return True
    End Function

    ''' <summary>
    ''' A clearing place is deletable only when no TSC_HoteRib row refers to it; a failed query
    ''' counts as not deletable.
    ''' </summary>
    Private Function IsSupprimableLieuCompens() As Boolean
        Dim strSQL As String = ""
        Dim dstLieuCompens As New DataSet()


        strSQL = "  SELECT * "
        strSQL &= " FROM TSC_HoteRib "
        strSQL &= " WHERE LieuCompens_Id = " & Me.grdLieuComp.Selected.Rows(0).Cells("lieucompens_id").Text

        If BDD.ExecuteSelect(strSQL, "LieuCompensUtilise", dstLieuCompens) = False Then

            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

            Return False
        End If

        Return (dstLieuCompens.Tables("LieuCompensUtilise").Rows.Count = 0)
    End Function
#End Region

#End Region

#Region "Etab Teneur Compte"

#Region "Evènements"

    ''' <summary>
    ''' Appends a new last row and focuses it for InsertEtabTeneurCompte; this table has no active
    ''' flag to preset.
    ''' </summary>
    Private Sub BoutonsEtabTeneurCompte_AjouterClick() Handles BoutonsEtabTeneurCompte.AjouterClick
        Me.grdEtabTeneurCompte.ModeEdit = ControlsLook.ModeEdit.Ajout

        Me.grdEtabTeneurCompte.Bands(0).AddNew()

        ' On force l'activation du btn
        Me.grdEtabTeneurCompte.CellFocus(Me.grdEtabTeneurCompte.Rows.Count - 1, 1)

        ModeControlBanque(True)
    End Sub

    Private Sub BoutonsEtabTeneurCompte_ModifierClick() Handles BoutonsEtabTeneurCompte.ModifierClick
        Me.grdEtabTeneurCompte.ModeEdit = ControlsLook.ModeEdit.Modification

        ' On force l'activation du btn
        ModeControlBanque(True)
    End Sub

    ''' <summary>
    ''' First selected row only; its intitulé replaces the [INTITULE] marker inside the confirmation
    ''' text rather than being appended to it.
    ''' </summary>
    Private Sub BoutonsEtabTeneurCompte_SupprimerClick() Handles BoutonsEtabTeneurCompte.SupprimerClick

        If Me.grdEtabTeneurCompte.Selected.Rows.Count > 0 Then
            If IsSupprimableEtabTeneurCompte() Then
                Dim strMessage As String = Me.rmMessage.GetString(Me.Name & ".MsgBoxSupprEtabTeneurCompte")

                strMessage = strMessage.Replace("[INTITULE]", Me.grdEtabTeneurCompte.Selected.Rows(0).Cells("EtabTeneurCompte_Intitule").Text)

                If MessageBox.Show(strMessage, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                    Call DeleteEtabTeneurCompte()
                End If
            Else
                MessageBox.Show(Me.rmMessage.GetString(Me.Name & ".MsgBoxNonSupprEtabTeneurCompte"), _
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else
            MessageBox.Show(Me.rmMessage.GetString(Me.Name & ".MsgBoxSelectEtabTeneurCompte"), _
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    ''' <summary>
    ''' Validation, then UPDATE or INSERT by the button bar's mode, then view mode; on failure the
    ''' button bar receives the failure through Cancel.
    ''' </summary>
    Private Sub BoutonsEtabTeneurCompte_ValiderClick() Handles BoutonsEtabTeneurCompte.ValiderClick
        If IsSaisieValideEtabTeneurCompte() Then

            If Me.BoutonsEtabTeneurCompte.ModeEdit = ControlsLook.ModeEdit.Modification Then
                Call UpdateEtabTeneurCompte()
            ElseIf Me.BoutonsEtabTeneurCompte.ModeEdit = ControlsLook.ModeEdit.Ajout Then
                Call InsertEtabTeneurCompte()
            End If

            Me.grdEtabTeneurCompte.ModeEdit = ControlsLook.ModeEdit.Visualisation

            ModeControlBanque(False)
        Else
            Me.BoutonsEtabTeneurCompte.Cancel = True
        End If
    End Sub

    Private Sub BoutonsEtabTeneurCompte_AnnulerClick() Handles BoutonsEtabTeneurCompte.AnnulerClick
        ' Cancelling reloads the grid, which drops every unsaved edit.
        Me.grdEtabTeneurCompte.ModeEdit = ControlsLook.ModeEdit.Visualisation

        Call SelectListeEtabTeneurCompte()
        ModeControlBanque(False)
    End Sub

#End Region

#Region "Libelle"
    ''' <summary>
    ''' Resets the grid to view mode and passes the Creation right to the button bar before loading.
    ''' </summary>
    Private Sub ChargeTabPageEtabTeneurCompte()
        Me.grdEtabTeneurCompte.ModeEdit = ControlsLook.ModeEdit.Visualisation
        Me.BoutonsEtabTeneurCompte.AccesBoutons(Droit.Creation)

        ' Chargement de la grille
        Call SelectListeEtabTeneurCompte()
    End Sub

    ''' <summary>
    ''' Reloads the account-holding institutions ordered by codique, then shapes the grid in
    ''' ModifGridEtabTeneurCompte inside the same BeginUpdate and EndUpdate pair.
    ''' </summary>
    Private Sub SelectListeEtabTeneurCompte()
        Dim strSQL As String = "", dstEtab As New DataSet()

        'Change le curseur
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Patientez)

        strSQL = "  SELECT	EtabTeneurCompte_Id,"
        strSQL &= "           EtabTeneurCompte_Codique,"
        strSQL &= "			EtabTeneurCompte_Intitule,"
        strSQL &= "			EtabTeneurCompte_Iban,"
        strSQL &= "			EtabTeneurCompte_Bic"
        strSQL &= " FROM		TSC_EtabTeneurCompte "
        strSQL &= " ORDER BY  EtabTeneurCompte_Codique"

        ' Ajoute un espace visuel afin de mettre infine les modifs
        Me.grdEtabTeneurCompte.BeginUpdate()

        ' Rempli la grille sans update
        Me.grdEtabTeneurCompte.RempliGrid(strSQL, True, False, False, False)

        ' Modifie le header
        ModifGridEtabTeneurCompte()

        ' Applique les modifs visuel
        Me.grdEtabTeneurCompte.EndUpdate()

        'Change le curseur
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub

    Private Sub ModifGridEtabTeneurCompte()
        Dim bandEtabTeneurCompte As Infragistics.Win.UltraWinGrid.UltraGridBand = Me.grdEtabTeneurCompte.Bands(0)
        Dim colEtabTeneurCompte As Infragistics.Win.UltraWinGrid.UltraGridColumn = Nothing

        ' Permet d'écrire toutes les colonnes en dur
        For Each colEtabTeneurCompte In bandEtabTeneurCompte.Columns
            ' Captions come from the resources under Me.Name & "." & lowercase key, for example
            ' ".etabteneurcompte_iban".
            colEtabTeneurCompte.Header.Caption = Me.rmLibelle.GetString(Me.Name & "." & colEtabTeneurCompte.Key.ToLower)
        Next

        

        With bandEtabTeneurCompte
            .Columns("EtabTeneurCompte_Id").Hidden = True
            ' Raw data mode keeps the value free of the mask's spaces while the display shows
            ' them; the IBAN mask has 27 positions in groups of four, 33 characters with its six
            ' spaces.
            .Columns("EtabTeneurCompte_Iban").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.Raw
            .Columns("EtabTeneurCompte_Iban").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
            .Columns("EtabTeneurCompte_Iban").MaskInput = "aaaa aaaa aaaa aaaa aaaa aaaa aaa"

            .Columns("EtabTeneurCompte_Bic").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.Raw
            .Columns("EtabTeneurCompte_Bic").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
            ' Eleven positions grouped 4-2-2-3, the longest BIC length accepted by
            ' IsSaisieValideEtabTeneurCompte.
            .Columns("EtabTeneurCompte_Bic").MaskInput = "aaaa aa aa aaa"

            ' Codique limited to 7 characters, the exact length validation requires.
            .Columns("EtabTeneurCompte_Codique").MaxLength = 7
            .Columns("EtabTeneurCompte_Intitule").MaxLength = 40
            .Columns("EtabTeneurCompte_Iban").MaxLength = 35
            .Columns("EtabTeneurCompte_Bic").MaxLength = 15

            .Columns("EtabTeneurCompte_Codique").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
            .Columns("EtabTeneurCompte_Codique").Width = 80

            .Columns("EtabTeneurCompte_Intitule").Width = 280
            .Columns("EtabTeneurCompte_Iban").Width = 230
            .Columns("EtabTeneurCompte_Bic").Width = 130
        End With

        ' Autofit is off, so the fixed widths above (80, 280, 230 and 130 pixels) are kept and the
        ' grid may scroll horizontally.
        Me.grdEtabTeneurCompte.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None

        ' Traite la mise en page, avec pyjama
        Me.grdEtabTeneurCompte.Pyjama()
        Me.grdEtabTeneurCompte.ActiveRow = Nothing
    End Sub
#End Region

#Region "Update"
    ''' <summary>
    ''' Inserts the last grid row with normalised values: trimmed intitulé, IBAN and BIC upper-cased
    ''' with all spaces removed, codique without spaces, and an id from NextId.
    ''' </summary>
    Private Sub InsertEtabTeneurCompte()
        Dim drEtabTeneurCompte As Infragistics.Win.UltraWinGrid.UltraGridRow = Me.grdEtabTeneurCompte.Rows(Me.grdEtabTeneurCompte.Rows.Count - 1)
        Dim strSQL As String


        'Change le curseur
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Patientez)

        strSQL = "  INSERT INTO TSC_EtabTeneurCompte ("
        strSQL &= "   EtabTeneurCompte_Id,"
        strSQL &= "   EtabTeneurCompte_Intitule,"
        strSQL &= "   EtabTeneurCompte_Iban,"
        strSQL &= "   EtabTeneurCompte_Bic,"
        strSQL &= "   EtabTeneurCompte_Codique"
        strSQL &= " ) VALUES ( "
        strSQL &= "NextId('TSC_EtabTeneurCompte'), "
        strSQL &= VELRELIA.Conversion.Convert.ToTxtBDD(drEtabTeneurCompte.Cells("EtabTeneurCompte_Intitule").Text.Trim) & ", "
        ' For example, an IBAN typed as "ab12 cd34" is stored as "AB12CD34".
        strSQL &= VELRELIA.Conversion.Convert.ToTxtBDD(drEtabTeneurCompte.Cells("EtabTeneurCompte_Iban").Text.ToUpper.Replace(" ", "")) & ", "
        strSQL &= VELRELIA.Conversion.Convert.ToTxtBDD(drEtabTeneurCompte.Cells("EtabTeneurCompte_Bic").Text.ToUpper.Replace(" ", "")) & ", "
        strSQL &= VELRELIA.Conversion.Convert.ToTxtBDD(drEtabTeneurCompte.Cells("EtabTeneurCompte_Codique").Text.Replace(" ", "")) & ") "

        If BDD.ExecuteInsert(strSQL) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Call SelectListeEtabTeneurCompte()
        End If

        'Change le curseur
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Writes every changed row between BDD.Open and BDD.Close with the same normalisation as the
    ''' insert; unlike the other two tables, the id column is not rewritten.
    ''' </summary>
    Private Sub UpdateEtabTeneurCompte()
        Dim drLine As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim strSQL As String

        'Change le curseur
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Patientez)

        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

            Exit Sub
        End If

        For Each drLine In Me.grdEtabTeneurCompte.Rows
            If drLine.DataChanged() Then

                strSQL = "  UPDATE TSC_EtabTeneurCompte "
                strSQL &= " SET "
                strSQL &= "  EtabTeneurCompte_Intitule = " & VELRELIA.Conversion.Convert.ToTxtBDD(drLine.Cells("EtabTeneurCompte_Intitule").Text.Trim)
                strSQL &= " ,EtabTeneurCompte_Iban = " & VELRELIA.Conversion.Convert.ToTxtBDD(drLine.Cells("EtabTeneurCompte_Iban").Text.ToUpper.Replace(" ", ""))
                strSQL &= " ,EtabTeneurCompte_Bic = " & VELRELIA.Conversion.Convert.ToTxtBDD(drLine.Cells("EtabTeneurCompte_Bic").Text.ToUpper.Replace(" ", ""))
                strSQL &= " ,EtabTeneurCompte_Codique = " & VELRELIA.Conversion.Convert.ToTxtBDD(drLine.Cells("EtabTeneurCompte_Codique").Text.Replace(" ", ""))
                strSQL &= " WHERE EtabTeneurCompte_Id = " & drLine.Cells("EtabTeneurCompte_Id").Text

                ' A failing UPDATE shows the error and returns before BDD.Close and before the
                ' reload.
                If Not BDD.ExecuteUpdate(strSQL, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

                    'Change le curseur
                    System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
                    Exit Sub
                End If

            End If

        Next


        ' Faire un commit si tt les ajouts sont ok
        If Not BDD.Close() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

            Exit Sub
        End If

        Call SelectListeEtabTeneurCompte()

        'Change le curseur
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Deletes the first selected row by id, then reloads between ActiveRowSave and
    ''' ActiveRowRestaure.
    ''' </summary>
    Private Sub DeleteEtabTeneurCompte()
        Dim strSQL As String

        'Change le curseur
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Patientez)

        strSQL = "  DELETE FROM TSC_EtabTeneurCompte "
        strSQL &= " WHERE EtabTeneurCompte_Id = " & Me.grdEtabTeneurCompte.Selected.Rows(0).Cells("EtabTeneurCompte_Id").Text

        If Not BDD.ExecuteDelete(strSQL) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Me.grdEtabTeneurCompte.ActiveRowSave()
            Call SelectListeEtabTeneurCompte()
            Me.grdEtabTeneurCompte.ActiveRowRestaure()
        End If

        'Change le curseur
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub
#End Region

#Region "Saisie"
    ''' <summary>
    ''' Checks every row in a fixed order: intitulé, then IBAN, then BIC, then codique, then
    ''' duplicates; the first failure focuses the offending cell with a message and returns False.
    ''' </summary>
    Private Function IsSaisieValideEtabTeneurCompte() As Boolean
        Dim i As Integer = 0
        Dim drSelect As Infragistics.Win.UltraWinGrid.UltraGridRow

        For Each drSelect In Me.grdEtabTeneurCompte.Rows
            If drSelect.Cells("EtabTeneurCompte_Intitule").Text.Trim = String.Empty Then
                Me.grdEtabTeneurCompte.CellFocus(drSelect.Cells("EtabTeneurCompte_Intitule"), "Un intitulé doit être saisi")

                Return False
            End If

            If drSelect.Cells("EtabTeneurCompte_Iban").Text.Trim = String.Empty Then
                Me.grdEtabTeneurCompte.CellFocus(drSelect.Cells("EtabTeneurCompte_Iban"), "Un IBAN doit être saisi")

                Return False
            End If

            If drSelect.Cells("EtabTeneurCompte_Iban").Text.Trim.Length > 0 Then
                ' Only a non-empty IBAN reaches Iban.VerifierIBAN, which receives the cell text as
                ' shown.
                If Not Iban.VerifierIBAN(drSelect.Cells("EtabTeneurCompte_Iban").Text) Then
                    Me.grdEtabTeneurCompte.CellFocus(drSelect.Cells("EtabTeneurCompte_Iban"), "Code IBAN non valide")

                    Return False
                End If
            End If

            If drSelect.Cells("EtabTeneurCompte_Bic").Text.Trim = String.Empty Then
                Me.grdEtabTeneurCompte.CellFocus(drSelect.Cells("EtabTeneurCompte_Bic"), "Un BIC doit être saisi")

                Return False
            End If

            ' Spaces are removed before counting, so "ABCD EF GH" (8) and "ABCD EF GH IJK" (11)
            ' pass, while "ABCD EF G" (7) fails.
            If drSelect.Cells("EtabTeneurCompte_Bic").Text.Replace(" ", "").Length <> 8 AndAlso drSelect.Cells("EtabTeneurCompte_Bic").Text.Replace(" ", "").Length <> 11 Then
                Me.grdEtabTeneurCompte.CellFocus(drSelect.Cells("EtabTeneurCompte_Bic"), "Code BIC non valide")

                Return False
            End If

            If drSelect.Cells("EtabTeneurCompte_Codique").Text.Trim = String.Empty Then
                Me.grdEtabTeneurCompte.CellFocus(drSelect.Cells("EtabTeneurCompte_Codique"), "Un codique doit être saisi")

                Return False
            End If

            ' The trimmed codique must be exactly seven characters; six or eight are both refused.
            If drSelect.Cells("EtabTeneurCompte_Codique").Text.Trim.Length <> 7 Then
                Me.grdEtabTeneurCompte.CellFocus(drSelect.Cells("EtabTeneurCompte_Codique"), "Codique non valide")

                Return False
            End If

            ' Each row is compared with the later rows only; the intitulé is tested before the
            ' codique, and focus goes to the later row of the pair.
            For i = drSelect.Index + 1 To Me.grdEtabTeneurCompte.Rows.Count - 1
                If drSelect.Cells("EtabTeneurCompte_Intitule").Text.ToUpper.Trim = Me.grdEtabTeneurCompte.Rows(i).Cells("EtabTeneurCompte_Intitule").Text.ToUpper.Trim Then
                    Me.grdEtabTeneurCompte.CellFocus(Me.grdEtabTeneurCompte.Rows(i).Cells("EtabTeneurCompte_Intitule"), "Cet intitulé existe déjà")

                    Return False
                ElseIf drSelect.Cells("EtabTeneurCompte_Codique").Text.ToUpper.Trim = Me.grdEtabTeneurCompte.Rows(i).Cells("EtabTeneurCompte_Codique").Text.ToUpper.Trim Then
                    Me.grdEtabTeneurCompte.CellFocus(Me.grdEtabTeneurCompte.Rows(i).Cells("EtabTeneurCompte_Codique"), "Ce codique existe déjà")

                    Return False
                End If
            Next

        Next drSelect

        Return True
    End Function

    ''' <summary>
    ''' An account-holding institution is deletable only when no TSC_EtabRib row refers to it; a
    ''' failed query counts as not deletable.
    ''' </summary>
    Private Function IsSupprimableEtabTeneurCompte() As Boolean
        Dim strSQL As String = ""
        Dim dstEtabCompte As New DataSet()


        strSQL = "  SELECT * "
        strSQL &= " FROM TSC_EtabRib "
        strSQL &= " WHERE EtabTeneurCompte_Id = " & Me.grdEtabTeneurCompte.Selected.Rows(0).Cells("EtabTeneurCompte_Id").Text

        If Not BDD.ExecuteSelect(strSQL, "EtabTeneurCompteUtilise", dstEtabCompte) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

            Return False
        End If

        Return (dstEtabCompte.Tables("EtabTeneurCompteUtilise").Rows.Count = 0)
    End Function

#End Region


#End Region

#Region "Autres"
    Public Overrides Sub ChargeFeuille()

        ' The form stays hidden while the first grid is filled and the tab flags are set, then is
        ' shown and focused.
        Me.Visible = False

        ' Flagged before selection, so if selecting the tab raises SelectedTabChanged, the handler
        ' finds True and does not load it; the explicit ChargeTabBanque call below does that once.
        Me.tabBanque.Tabs("EtabPayeur").Tag = True

        Me.tabBanque.Tabs("EtabPayeur").Selected = True

        ChargeTabBanque()

        ' After the first load every other tab is flagged as not loaded, so it fills on its first
        ' visit.
        ResetTab()

        Me.Visible = True
        Me.Focus()
    End Sub


#End Region
    ''' <summary>
    ''' Passe la fenêtre en saisie ou en consultation ; le bouton du chemin n'existe que sur
    ''' l'onglet des établissements payeurs.
    ''' </summary>
    Private Sub ModeControlBanque(ByVal Saisie As Boolean)
        ' The flag is stored before the button and listing controls are updated.
        ModeSaisie = Saisie
        ' The guard covers the case with no selected tab; ActivateCellButon reads the grid's
        ' current ModeEdit, so callers set that mode before calling here.
        If Me.tabBanque.SelectedTab IsNot Nothing AndAlso Me.tabBanque.SelectedTab.Key = "EtabPayeur" Then ActivateCellButon(Saisie)
        ' Both host-listing buttons are usable only in view mode; entering edit mode on any tab
        ' disables both.
        cmdListeHoteEtabPayeur.Enabled = Not Saisie
        cmdListeHoteLieuComp.Enabled = Not Saisie
    End Sub

End Class
