' Lets the current user list, add, change and delete notes kept in table TSF_Note, shown in grid
' grdNote and driven by the button bar BoutonsNote. ChargeFeuille loads the user list and calls
' SelectListeNote, which fills the grid with the notes the user created or receives and then lays
' out the columns through ModifGridNote. Add and Modify put the grid in input mode. Validate then
' calls InsertNote or UpdateNote, depending on the button bar's mode, and Cancel reloads the grid
' to drop edits. Each successful insert, update or delete ends by calling SelectListeNote, so the
' grid shows the table again along with ids the database assigned.
Imports VELRELIA.Ressources
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.ControlsLook
Imports VELRELIA.Forms
Imports VELRELIA.[Global]
Imports VELRELIA.Affichage.Affichage

Public Class frmNote
    Inherits FormTS


#Region " Déclarations des constantes, variables et objets "

    '------------------
    ' Ressources
    '------------------
    Private rmMessage As New Resources.ResourceManager("VELRELIA.Ressources.Message_TSAnnexe", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmLibelle As New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSAnnexe", GetType(VELRELIA.Ressources.Ressources).Assembly)

    '------------------
    ' Variables
    '------------------
    Private ListUser As New ValueList
#End Region

#Region " Créations des objets "

#Region " Combos "
#End Region

#End Region

#Region " Evènements "

#Region " Form "

#End Region

#Region " Combos "
#End Region

#Region " Boutons "
#End Region


#End Region


#Region " Méthodes privées "

    '----------------------------------------------------------------------
    ' Juste afin d'avoir l'Appellation <Form_Load> qui correspond 
    ' à la méthode créée par défaut par Visual Basic .NET 
    ' lors de la création de formulaire.
    '----------------------------------------------------------------------
    Private Sub frmNote_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starts both the button bar and the grid in selection mode before any note is loaded.
        BoutonsNote.ModeEdit = ModeEdit.Selection
        grdNote.ModeEdit = ModeEdit.Selection
    End Sub

#Region " Gestion boutons détail "

    Private Sub BoutonsNote_AjouterClick() Handles BoutonsNote.AjouterClick
        ' Positionne en mode "ajout"
        grdNote.ModeEdit = ModeEdit.Ajout

        ValideControl(True)

        ' Crée une nouvelle ligne
        grdNote.Bands(0).AddNew()
        ' AddNew appends the row at the end, so Rows.Count - 1 addresses it; today's date goes in
        ' as dd/MM/yyyy text and the note starts unacknowledged.
        grdNote.Rows(grdNote.Rows.Count - 1).Cells("Note_Date_Heure").Value = Format(Date.Now, "dd/MM/yyyy").ToString
        grdNote.Rows(grdNote.Rows.Count - 1).Cells("Note_Acquitte").Value = False
        ' Focus goes to the recipient cell, the first value the user has to choose.
        grdNote.CellFocus(grdNote.Rows.Count - 1, "User_Id_Destine")

    End Sub

    Private Sub BoutonsNote_ModifierClick() Handles BoutonsNote.ModifierClick
        ' Positionne en mode "update"
        grdNote.ModeEdit = ModeEdit.Modif

        ValideControl(True)

    End Sub

    Private Sub BoutonsNote_SupprimerClick() Handles BoutonsNote.SupprimerClick
        ' Only the first selected row is deleted, because DeleteNote reads Selected.Rows(0).
        If grdNote.Selected.Rows.Count > 0 Then
            If MessageBox.Show(CStr(rmMessage.GetObject(Me.Name + ".MsgBoxSupprNote")), Application.ProductName, MessageBoxButtons.YesNo) = DialogResult.Yes Then
                DeleteNote()
            End If
        Else
            MessageBox.Show(CStr(rmMessage.GetObject(Me.Name + ".MsgBoxSelectNote")), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub BoutonsNote_ValiderClick() Handles BoutonsNote.ValiderClick
        ' Contrôle la validité des données de la ligne
        If IsSaisieValideNote() Then
            If BoutonsNote.ModeEdit = ModeEdit.Ajout Then
                ' InsertNote and UpdateNote show their own error messages; the grid is still
                ' switched back to selection mode after either call.
                InsertNote()
            ElseIf BoutonsNote.ModeEdit = ModeEdit.Modif Then
                UpdateNote()
            End If

            ' Positionne en mode "Selection"
            grdNote.ModeEdit = ModeEdit.Selection

            ValideControl(False)
        Else
            ' Annule l'action du bouton, pour ne pas passer au mode "Sélection"
            BoutonsNote.Cancel = True
        End If
    End Sub

    Private Sub BoutonsNote_AnnulerClick() Handles BoutonsNote.AnnulerClick
        ' Positionne en mode "Selection"
        grdNote.ModeEdit = ModeEdit.Selection

        ValideControl(False)

        ' Recharge la grille pour retrouver les anciennes valeurs : ANNULATION
        SelectListeNote()
    End Sub

#End Region

#End Region

#Region " Mise à jour des données "

    Private Sub SelectListeNote()
        Dim sSelectNote As String
        Dim nIdSelect As Integer

        Windows.Forms.Cursor.Current = Curseur(Curseurs.Attente)

        ' A User_Id of -99 is replaced by 1 (e.g. -99 gives 1, 7 stays 7); IIf returns Object,
        ' hence the CType.
        nIdSelect = CType(IIf(User_Id = -99, 1, User_Id), Integer)

        sSelectNote = "SELECT Note_Id, Note_Date_Heure, User_Id_Destine, Note_Texte, Note_Rappel, Note_Acquitte "
        sSelectNote += "FROM TSF_Note "
        ' A note appears if the user created it or is its recipient, sorted by note date.
        sSelectNote += "WHERE User_Id_Cree = " & nIdSelect & " "
        sSelectNote += "OR User_Id_Destine = " & nIdSelect & " "
        sSelectNote += "ORDER BY Note_Date_Heure "

        ' BeginUpdate and EndUpdate bracket the fill and the layout so the grid repaints once.
        grdNote.BeginUpdate()

        grdNote.RempliGrid(sSelectNote, True, False, False, False)

        ' With an empty result, Modify and Delete are disabled because there is no row to act on.
        If grdNote.Rows.Count = 0 Then
            BoutonsNote.Modification = False
            BoutonsNote.Suppression = False
        Else
            BoutonsNote.Modification = True
            BoutonsNote.Suppression = True
        End If

        ' The column layout is applied again after every fill.
        ModifGridNote()

        grdNote.EndUpdate()

        Windows.Forms.Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    Private Sub InsertNote()
        Dim oRow As UltraGridRow
        Dim sInsert As String

        Windows.Forms.Cursor.Current = Curseur(Curseurs.Attente)

        ' This relies on the new row being the last one, as BoutonsNote_AjouterClick added it.
        oRow = grdNote.Rows(grdNote.Rows.Count - 1)

        sInsert = "INSERT INTO TSF_Note "
        sInsert += "(Note_Id, User_Id_Cree, User_Id_Destine, Note_Date_Heure, Note_Texte, Note_Rappel, Note_Acquitte) "
        sInsert += "VALUES ("
        ' The id is computed inside the SQL by NextId('TSF_Note'), which is why the grid is
        ' reloaded afterwards to show it.
        sInsert += "NextId('TSF_Note'), "
        ' The creator goes through the same -99 to 1 substitution as SelectListeNote, so the new
        ' note matches the reload filter.
        sInsert &= IIf(User_Id = -99, 1, User_Id) & ","
        sInsert &= oRow.Cells("User_Id_Destine").Value & ", "
        sInsert += Conversion.Convert.ToDateBDD(CType(oRow.Cells("Note_Date_Heure").Value, String)) & ", "
        sInsert &= Conversion.Convert.ToTxtBDD(oRow.Cells("Note_Texte").Value) & ", "
        ' An empty reminder cell is written as Null instead of being converted to a date.
        If oRow.Cells("Note_Rappel").Text <> "" Then
            sInsert += Conversion.Convert.ToDateBDD(oRow.Cells("Note_Rappel").Text) & ", "
        Else
            sInsert += "Null, "
        End If
        ' Concatenating the Boolean cell value inserts its text form, True or False, into the
        ' statement.
        sInsert &= oRow.Cells("Note_Acquitte").Value & " "
        sInsert += ")"

        ' On failure the grid is not reloaded, so the unsaved row stays in place for another try.
        If Not BDD.ExecuteInsert(sInsert) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Recharge les données dans le grid, en tenant compte des différents id
            SelectListeNote()
        End If

        Windows.Forms.Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    Private Sub UpdateNote()
        Dim oRow As UltraGridRow
        Dim sUpdate As String

        Windows.Forms.Cursor.Current = Curseur(Curseurs.Attente)

        ' Updates run inside an explicit open connection and transaction, so all changed rows are
        ' committed together.
        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        ElseIf Not BDD.BeginTransaction() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Else
            ' Every grid row is scanned, but only rows with DataChanged set produce an UPDATE, so
            ' several edited rows can be saved in one pass.
            For Each oRow In grdNote.Rows

                ' Si un changement a été fait
                If oRow.DataChanged Then
                    sUpdate = "UPDATE TSF_Note "
                    sUpdate += "SET "
                    sUpdate &= "User_Id_Destine = " & oRow.Cells("User_Id_Destine").Value & ", "
                    sUpdate += "Note_Date_Heure = " & Conversion.Convert.ToDateBDD(oRow.Cells("Note_Date_Heure").Text) & ", "
                    sUpdate += "Note_Texte = " & Conversion.Convert.ToTxtBDD(oRow.Cells("Note_Texte").Text) & ", "
                    If oRow.Cells("Note_Rappel").Text <> "" Then
                        sUpdate += "Note_Rappel = " & Conversion.Convert.ToDateBDD(oRow.Cells("Note_Rappel").Text) & ", "
                    Else
                        sUpdate += "Note_Rappel = Null, "
                    End If
                    sUpdate &= "Note_Acquitte = " & oRow.Cells("Note_Acquitte").Value & " "
                    sUpdate += "WHERE Note_Id = " & oRow.Cells("Note_Id").Text & " "

                    ' The first failing statement shows its error and returns at once, before
                    ' CommitTransaction is reached.
                    If Not BDD.ExecuteUpdate(sUpdate, False) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Windows.Forms.Cursor.Current = Curseur(Curseurs.Normal)
                        Exit Sub
                    End If
                End If
            Next

            ' The grid is reloaded only after both the commit and the close succeed.
            If Not BDD.CommitTransaction() Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            Else
                If Not BDD.Close() Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                Else
                    ' Recharge les données dans le grid, en tenant compte des différents id
                    SelectListeNote()
                End If
            End If
        End If

        Windows.Forms.Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    Private Sub DeleteNote()
        Dim sDelete As String

        Windows.Forms.Cursor.Current = Curseur(Curseurs.Attente)

        sDelete = "DELETE "
        sDelete += "FROM TSF_Note "
        ' The key comes from the Note_Id text of the first selected row, even though that column
        ' is hidden.
        sDelete += "WHERE Note_Id = " & grdNote.Selected.Rows(0).Cells("Note_Id").Text & " "

        If Not BDD.ExecuteDelete(sDelete) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' The active row position is saved before the reload rebuilds the rows, then restored
            ' after it.
            grdNote.ActiveRowSave()
            ' Recharge les données dans le grid, en tenant compte des différents id
            SelectListeNote()
            grdNote.ActiveRowRestaure()
        End If

        Windows.Forms.Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    Private Sub ModifGridNote()
        Dim ColEnum As ColumnEnumerator
        Dim oBand As UltraGridBand
        Dim oColumn As UltraGridColumn

        oBand = grdNote.Bands(0)
        grdNote.RowSelectorWidth = 20

        ' Mettre en majuscules les libellés de colonnes selon les libellés utilisés dans les forms
        ColEnum = oBand.Columns.GetEnumerator
        ' Every column key needs a matching resource entry, because each caption is read with the
        ' form name plus the column key.
        While ColEnum.MoveNext
            oColumn = ColEnum.Current
            oColumn.Header.Caption = CStr(rmLibelle.GetObject(Me.Name + "." + oColumn.Key))
        End While

        oBand.Columns("Note_Texte").CellAppearance.TextTrimming = TextTrimming.EllipsisWord
        oBand.Columns("Note_Id").Hidden = True

        ' Combo utilisateur
        oBand.Columns("User_Id_Destine").ValueList = ListUser
        ' As a drop-down list bound to ListUser, the cell shows a user name but keeps the user id
        ' as its value, which is what InsertNote and UpdateNote put into the SQL.
        oBand.Columns("User_Id_Destine").Style = ColumnStyle.DropDownList
        oBand.Columns("User_Id_Destine").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        oBand.Columns("User_Id_Destine").Width = 80

        ' Date de la note
        oBand.Columns("Note_Date_Heure").Style = ColumnStyle.DropDownCalendar
        oBand.Columns("Note_Date_Heure").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        oBand.Columns("Note_Date_Heure").MaskInput = "dd/mm/yyyy"
        oBand.Columns("Note_Date_Heure").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        oBand.Columns("Note_Date_Heure").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        oBand.Columns("Note_Date_Heure").Width = 80
        ' The note date cannot be edited in the grid; new notes get today's date from
        ' BoutonsNote_AjouterClick.
        oBand.Columns("Note_Date_Heure").CellActivation = Activation.NoEdit

        ' Date de rappel de la note
        oBand.Columns("Note_Rappel").Style = ColumnStyle.DropDownCalendar
        oBand.Columns("Note_Rappel").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        oBand.Columns("Note_Rappel").MaskInput = "dd/mm/yyyy"
        oBand.Columns("Note_Rappel").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        oBand.Columns("Note_Rappel").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        oBand.Columns("Note_Rappel").Width = 80

        ' Accusé de lecture (check box)
        oBand.Columns("Note_Acquitte").Width = 80

        ' Texte de la note
        oBand.Columns("Note_Texte").CellMultiLine = DefaultableBoolean.True
        grdNote.AutoFitStyle = AutoFitStyle.ResizeAllColumns
        ' Rows twice the header height leave room for the multi-line note text.
        grdNote.DefaultRowHeight = oBand.Columns(0).Header.Height * 2

        ' Clearing the active row leaves no note preselected after a load.
        grdNote.ActiveRow = Nothing
    End Sub

    ''' <summary>
    ''' Mise en mode saisie ou consultation : la fenêtre en saisie ne se rafraîchit pas d'elle-même.
    ''' </summary>
    Private Sub ValideControl(ByVal Saisie As Boolean)
        ' ModeSaisie is a member of the base form; this switches it between input and read-only
        ' mode.
        ModeSaisie = Saisie
    End Sub

    Private Function IsSaisieValideNote() As Boolean
        Return True
    End Function

#End Region

#Region " Méthodes publiques "

    Public Overrides Sub ChargeFeuille()
        ' Traitement spécifique au FormTS. Conserver toujours ces 2 lignes, 
        ' et inserer du traitement specifique standard à cet endroit.
        Me.Visible = False

        ListUser = Liste.ListeUser()

        Dim item As ValueListItem
        For Each item In ListUser.ValueListItems
            ' The first item with value 1 is shown as "Tous", the same id used in place of -99 in
            ' the queries.
            If item.DataValue = 1 Then
                item.DisplayText = "Tous"
                Exit For
            End If
        Next

        SelectListeNote()

        Me.Visible = True
        Me.Focus()
    End Sub

#End Region

End Class
