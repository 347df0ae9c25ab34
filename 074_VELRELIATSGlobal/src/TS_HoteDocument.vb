' A user control that lists the document file paths and comments attached to one host, read from
' TSF_Document for the current Hote_Id, in a grid driven by a button bar. ChargeDocument is the
' entry point: it resets the buttons and the grid to no-edit mode and fills the grid. Ajouter and
' Modifier switch the grid into entry mode and raise ModeSaisieChanged(True). Valider checks all
' rows, then inserts the new last row or updates the changed rows, and raises
' ModeSaisieChanged(False). Each successful write reloads the grid from the database, which also
' reapplies the column setup and which buttons are enabled.
Imports System.Resources

Imports VELRELIA.Conversion
Imports VELRELIA.Global
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.ControlsLook

Public Class TS_HoteDocument
    Inherits System.Windows.Forms.UserControl

    '--> Gestion des ressources
    Dim rmMessage As ResourceManager = New ResourceManager("VELRELIA.Ressources.Message_TSGlobal", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Dim rmLibelle As ResourceManager = New ResourceManager("VELRELIA.Ressources.Libelle_TSGlobal", GetType(VELRELIA.Ressources.Ressources).Assembly)
    '<--

    Private Convert As New VELRELIA.Conversion.Convert
    ''' <summary>
    ''' The host key is concatenated directly into the SELECT and INSERT statements, so it must be
    ''' set before ChargeDocument or an add.
    ''' </summary>
    Private _Hote_Id As Integer
    Private _Hote_Fiche_Bloque As Boolean

    Public Property Hote_Id() As Integer
        Get
            Hote_Id = Me._Hote_Id
        End Get
        Set(ByVal Value As Integer)
            Me._Hote_Id = Value
        End Set
    End Property

    Public Property Hote_Fiche_Bloque() As Boolean
        Get
            Hote_Fiche_Bloque = Me._Hote_Fiche_Bloque
        End Get
        Set(ByVal Value As Boolean)
            Me._Hote_Fiche_Bloque = Value
        End Set
    End Property

    ''' <summary>
    ''' Raised with True when an add or a modification starts, and with False after a validation or
    ''' a cancel, so listeners can follow whether the grid is in entry mode.
    ''' </summary>
    Public Event ModeSaisieChanged(ByVal Saisie As Boolean)

#Region " Code généré par le Concepteur Windows Form "

    Public Sub New()
        MyBase.New()

        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

    End Sub

#End Region

#Region "Evènements"

    ''' <summary>
    ''' The stored path is only opened outside entry mode and only when a row is active.
    ''' Process.Start hands it to the shell, and any failure, such as a missing file, is shown as a
    ''' message.
    ''' </summary>
    Private Sub grdHoteDocument_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdHoteDocument.DoubleClick
        Try
            If grdHoteDocument.ModeEdit = ModeEdit.Aucun AndAlso Not IsNothing(grdHoteDocument.ActiveRow) Then
                Process.Start(grdHoteDocument.ActiveRow.Cells("Document_Fichier").Value)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Runs from the "..." button that ModifGridHoteDocument adds to Document_Fichier, and is also
    ''' called directly by the add handler with Nothing arguments, which it never reads. It needs an
    ''' active row.
    ''' </summary>
    Private Sub txtEditor_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs)
        Dim ofd As New System.Windows.Forms.OpenFileDialog
        Dim Value As String = String.Empty
        ofd.Multiselect = False

        ' The dialog starts in the folder of the current path when that folder exists. For
        ' example, "C:\Docs\a.pdf" opens in "C:\Docs". An empty cell leaves the default folder.
        If grdHoteDocument.ActiveRow.Cells("Document_Fichier").Text <> String.Empty Then
            If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(grdHoteDocument.ActiveRow.Cells("Document_Fichier").Text.ToString)) Then
                ofd.InitialDirectory = System.IO.Path.GetDirectoryName(grdHoteDocument.ActiveRow.Cells("Document_Fichier").Text.ToString)
            End If
        End If
        ' If the dialog is cancelled, the cell keeps its previous value.
        If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then
            grdHoteDocument.ActiveRow.Cells("Document_Fichier").Value = ofd.FileName.ToString
        End If
    End Sub
    ''' <summary>
    ''' The steps run in this order: enter add mode, notify listeners, append a row to band 0, focus
    ''' it, then open the file dialog at once so the path is chosen first.
    ''' </summary>
    Private Sub BoutonsHoteDocument_AjouterClick() Handles BoutonsHoteDocument.AjouterClick
        grdHoteDocument.ModeEdit = ModeEdit.Ajout

        RaiseEvent ModeSaisieChanged(True)

        grdHoteDocument.Bands(0).AddNew()

        ' The new row is the last one. With three existing rows, it has index 3, and focus goes to
        ' its column at index 1.
        grdHoteDocument.CellFocus((grdHoteDocument.Rows.Count - 1), 1)
        Call txtEditor_EditorButtonClick(Nothing, Nothing)

    End Sub
    Private Sub BoutonsHoteDocument_ModifierClick() Handles BoutonsHoteDocument.ModifierClick
        grdHoteDocument.ModeEdit = ModeEdit.Modification

        RaiseEvent ModeSaisieChanged(True)
    End Sub
    ''' <summary>
    ''' Only the first selected row is deleted, and only after the user answers Yes.
    ''' </summary>
    Private Sub BoutonsHoteDocument_SupprimerClick() Handles BoutonsHoteDocument.SupprimerClick
        If grdHoteDocument.Selected.Rows.Count > 0 Then
            If MessageBox.Show(rmMessage.GetString("TS_HoteDocument.MsgBoxSupprHoteDocument"), Application.ProductName, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                DeleteHoteDocument()
            End If
        Else
            MessageBox.Show(rmMessage.GetString("TS_HoteDocument.MsgBoxSelectHoteDocument"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub
    ''' <summary>
    ''' The button bar's mode chooses between insert and update. The grid leaves entry mode and the
    ''' event is raised even when the write reports a failure. A failed check sets Cancel on the
    ''' button bar instead.
    ''' </summary>
    Private Sub BoutonsHoteDocument_ValiderClick() Handles BoutonsHoteDocument.ValiderClick
        If IsSaisieValideHoteDocument() Then
            If BoutonsHoteDocument.ModeEdit = ModeEdit.Ajout Then
                InsertHoteDocument()
            ElseIf BoutonsHoteDocument.ModeEdit = ModeEdit.Modification Then
                UpdateHoteDocument()
            End If

            grdHoteDocument.ModeEdit = ModeEdit.Aucun
            RaiseEvent ModeSaisieChanged(False)
        Else
            BoutonsHoteDocument.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' Reloading from the database discards every edit made in the grid that was not saved.
    ''' </summary>
    Private Sub BoutonsHoteDocument_AnnulerClick() Handles BoutonsHoteDocument.AnnulerClick
        grdHoteDocument.ModeEdit = ModeEdit.Aucun

        RaiseEvent ModeSaisieChanged(False)

        SelectListeHoteDocument()
    End Sub
#End Region

#Region "Méthodes"

    ''' <summary>
    ''' Filling the grid and adjusting the columns happen between BeginUpdate and EndUpdate, so
    ''' captions and the editor are in place before the grid redraws.
    ''' </summary>
    Private Sub SelectListeHoteDocument()
        Windows.Forms.Cursor.Current = Curseur(Curseurs.Attente)

        Dim Requete As String

        Requete = "SELECT Document_Id, Document_Fichier, Document_Commentaire "
        Requete = Requete & "FROM TSF_Document "
        Requete = Requete & "WHERE Hote_Id = " & Me._Hote_Id & " "
        Requete = Requete & "ORDER BY Document_Id "

        grdHoteDocument.BeginUpdate()
        grdHoteDocument.RempliGrid(Requete, True, False, False, False)
        ModifGridHoteDocument()
        grdHoteDocument.EndUpdate()

        ' Modify and delete are only offered when the host has at least one document.
        If grdHoteDocument.Rows.Count = 0 Then
            BoutonsHoteDocument.Modification = False
            BoutonsHoteDocument.Suppression = False
        Else
            BoutonsHoteDocument.Modification = True
            BoutonsHoteDocument.Suppression = True
        End If

        Windows.Forms.Cursor.Current = Curseur(Curseurs.Normal)
    End Sub
    ''' <summary>
    ''' Runs after every reload, because refilling the grid rebuilds its columns.
    ''' </summary>
    Private Sub ModifGridHoteDocument()
        Dim bnd As Infragistics.Win.UltraWinGrid.UltraGridBand = grdHoteDocument.Bands(0)

        ' On renomme le nom des colonne grâce au ressource libelle
        Dim instanceColumnEnumerator As Infragistics.Win.UltraWinGrid.ColumnEnumerator = grdHoteDocument.Bands(0).Columns.GetEnumerator()
        Dim o As Infragistics.Win.UltraWinGrid.UltraGridColumn
        While instanceColumnEnumerator.MoveNext()
            o = CType(instanceColumnEnumerator.Current, Infragistics.Win.UltraWinGrid.UltraGridColumn)
            ' For example, the Document_Fichier column gets the caption stored under
            ' "TS_HoteDocument.Document_Fichier".
            o.Header.Caption = rmLibelle.GetString("TS_HoteDocument." & o.Key)
        End While

        ' Hidden from view, but update and delete still read it to target the database row.
        bnd.Columns("Document_Id").Hidden = True

        ' A new editor with a "..." button is created and wired on each reload, and it becomes the
        ' editor of Document_Fichier.
        Dim txtEditor As Infragistics.Win.UltraWinEditors.UltraTextEditor
        txtEditor = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Dim ed1 As New Infragistics.Win.UltraWinEditors.EditorButton
        ed1.Text = "..."
        txtEditor.ButtonsRight.Add(CType(ed1, Infragistics.Win.UltraWinEditors.EditorButtonBase))
        bnd.Columns("Document_Fichier").EditorControl = txtEditor
        bnd.Columns("Document_Fichier").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        AddHandler txtEditor.EditorButtonClick, New Infragistics.Win.UltraWinEditors.EditorButtonEventHandler(AddressOf txtEditor_EditorButtonClick)
        ' Matches the 100-character limit checked in IsSaisieValideHoteDocument.
        bnd.Columns("Document_Fichier").MaxLength = 100

        grdHoteDocument.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
    End Sub

    ''' <summary>
    ''' Checks every row, not only new or changed ones. It stops at the first failure, focuses that
    ''' cell and shows the message. Comments are not checked.
    ''' </summary>
    Private Function IsSaisieValideHoteDocument() As Boolean
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow

        For Each row In grdHoteDocument.Rows
            If row.Cells("Document_Fichier").Text = String.Empty Then
                grdHoteDocument.CellFocus(row.Cells("Document_Fichier"), "Un chemin de fichier doit être saisi")
                Return False
            End If
            ' A 100-character path passes, while 101 characters fail.
            If Not row.Cells("Document_Fichier").Text.Length <= 100 Then
                grdHoteDocument.CellFocus(row.Cells("Document_Fichier"), "Un chemin de fichier ne doit pas dépasser 100 caractères")
                Return False
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Assumes the row to insert is the last one, as appended by the add handler.
    ''' </summary>
    Private Sub InsertHoteDocument()
        Windows.Forms.Cursor.Current = Curseur(Curseurs.Attente)

        Dim CommandSQL As String
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow = grdHoteDocument.Rows(grdHoteDocument.Rows.Count - 1)

        CommandSQL = "INSERT INTO TSF_Document "
        CommandSQL = CommandSQL & "(Document_Id, Hote_Id, Document_Fichier, Document_Commentaire, Document_Type) "
        CommandSQL = CommandSQL & "VALUES ("
        ' The new key comes from NextId in the database. Document_Type is always written as 1, and
        ' text values go through ToTxtBDD before being concatenated.
        CommandSQL = CommandSQL & "NextId('TSF_Document'), "
        CommandSQL = CommandSQL & Me._Hote_Id & ", "
        CommandSQL = CommandSQL & Convert.ToTxtBDD(row.Cells("Document_Fichier").Value) & ", "
        CommandSQL = CommandSQL & Convert.ToTxtBDD(row.Cells("Document_Commentaire").Value) & ", "
        CommandSQL = CommandSQL & "1 "
        CommandSQL = CommandSQL & ")"

        If Not BDD.ExecuteInsert(CommandSQL) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            SelectListeHoteDocument()
        End If

        Windows.Forms.Cursor.Current = Curseur(Curseurs.Normal)
    End Sub
    ''' <summary>
    ''' Writes every row flagged DataChanged, each matched by Document_Id, inside a single
    ''' transaction on a connection opened here.
    ''' </summary>
    Private Sub UpdateHoteDocument()
        Windows.Forms.Cursor.Current = Curseur(Curseurs.Attente)

        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim CommandSQL As String

        If Not BDD.Open Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            For Each row In grdHoteDocument.Rows
                If row.DataChanged Then
                    CommandSQL = "UPDATE TSF_Document "
                    CommandSQL = CommandSQL & "SET "
                    CommandSQL = CommandSQL & "Document_Fichier = " & Convert.ToTxtBDD(row.Cells("Document_Fichier").Value) & ", "
                    CommandSQL = CommandSQL & "Document_Commentaire = " & Convert.ToTxtBDD(row.Cells("Document_Commentaire").Value) & " "
                    CommandSQL = CommandSQL & "WHERE Document_Id = " & row.Cells("Document_Id").Text & " "

                    If Not BDD.ExecuteUpdate(CommandSQL, False) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ' On the first failed update, the remaining rows, the commit, the close
                        ' and the reload are all skipped.
                        GoTo Fin
                    End If
                End If
            Next

            If Not BDD.CommitTransaction(False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' The grid is only reloaded once both the commit and the close succeed.
                If Not BDD.Close Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
                SelectListeHoteDocument()
            End If
        End If

Fin:
        Windows.Forms.Cursor.Current = Curseur(Curseurs.Normal)
    End Sub
    Private Sub DeleteHoteDocument()
        Windows.Forms.Cursor.Current = Curseur(Curseurs.Attente)

        Dim CommandSQL As String

        CommandSQL = "DELETE "
        CommandSQL = CommandSQL & "FROM TSF_Document "
        ' Uses the first selected row, which the delete handler has already confirmed exists.
        CommandSQL = CommandSQL & "WHERE Document_Id = " & grdHoteDocument.Selected.Rows(0).Cells("Document_Id").Text & " "

        If Not BDD.ExecuteDelete(CommandSQL) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Oui il y a une action et on sauvegarde les lignes actives
            grdHoteDocument.ActiveRowSave()

            SelectListeHoteDocument()

            ' On remet les lignes actives
            grdHoteDocument.ActiveRowRestaure()
        End If

        Windows.Forms.Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Public entry point that a host form calls to show the documents. It grants the button bar
    ''' all rights (Droit.Tous) and clears the edit mode on both controls before loading.
    ''' </summary>
    Public Sub ChargeDocument()
        ' Boutons de gestion
        BoutonsHoteDocument.AccesBoutons(Droit.Tous)
        BoutonsHoteDocument.ModeEdit = ModeEdit.Aucun

        ' Grille Hote
        grdHoteDocument.ModeEdit = ModeEdit.Aucun
        SelectListeHoteDocument()
    End Sub

#End Region

End Class
