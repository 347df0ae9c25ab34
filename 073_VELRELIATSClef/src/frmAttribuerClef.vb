' Lets the user view and change which keys a host holds, using two grids. The first grid shows the
' lowest free key of each key family the host does not yet hold. The second shows the keys the
' host holds, each with its loan detail rows as children. Opening the form and each validate or
' cancel reload both grids from the database through SelectListesClef. In edit mode, Add and
' Remove only move rows between the grids in memory, and the IsAttribuee value travels with each
' moved row to record which grid it came from. On validation, the date checks run first, then
' UpdateAttributionsClef turns those moves and edited detail rows into delete, add and modify
' calls on GestClef, while ModeSaisieChanged tells the owner when edit mode starts or ends.
Imports VELRELIA.Conversion
Imports VELRELIA.Global
Imports VELRELIA.Graphisme
Imports VELRELIA.ControlsLook
Imports System.Data
Imports VELRELIA.Forms
Imports VELRELIA.Affichage
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports VELRELIA.Ressources

Public Class frmAttribuerClef
    Inherits PopupTS

    Private _Hote_Id As Integer = -1                        ' Id de l'adhérent auquel sont attribuées les clés.
    ''' <summary>
    ''' Key whose row is selected and expanded when the held grid is first filled; -1 means none,
    ''' and ModifGridClefsDetenues sets it back to -1 once used, so later reloads do not expand it
    ''' again.
    ''' </summary>
    Private _Clef_Id_Depart As Integer = -1
    Private _ModeModif As Boolean = False                   ' Permet d'ouvrir en mode modification.

    ''' <summary>
    ''' Supplies the column header captions of both grids, looked up as "frmClef." followed by the
    ''' column key.
    ''' </summary>
    Private rmLibelle As New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSClef", GetType(VELRELIA.Ressources.Ressources).Assembly)

    Public Property Hote_Id() As Integer
        Get
            Return _Hote_Id
        End Get
        Set(ByVal Value As Integer)
            _Hote_Id = Value
        End Set
    End Property

    Public Property Clef_Id_Depart() As Integer
        Get
            Return _Clef_Id_Depart
        End Get
        Set(ByVal Value As Integer)
            _Clef_Id_Depart = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the label directly, with no backing field.
    ''' </summary>
    Public Property NomPrenom() As String
        Get
            Return lblNom.Text
        End Get
        Set(ByVal Value As String)
            lblNom.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' The mode is only stored here; the Load handler acts on it once the lists are filled.
    ''' </summary>
    Sub New(Optional ByVal ModeModif As Boolean = False)

        ' Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

        _ModeModif = ModeModif

    End Sub

    ' Evènement  pour informer que l'état de la saisie est changée.
    Public Event ModeSaisieChanged(ByVal Saisie As Boolean)

    Private Sub frmAttribuerClef_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Image = Graphisme.Image.GetFromRessource("VELRELIA.Ressources.clefs.png")

        ' Both grids start read-only; only the held grid is switched to entry, by the Modifier
        ' handler.
        grdClefsDispos.ModeEdit = ControlsLook.ModeEdit.Consultation
        grdClefsDetenues.ModeEdit = ControlsLook.ModeEdit.Consultation

        SelectListesClef()

        ' Simulating the Modifier click after the lists are loaded enters edit mode through the
        ' same handler a user click uses, so the buttons and ModeSaisieChanged follow the same
        ' path.
        If _ModeModif Then

            BoutonsAttribuerClef.PerformModifierClick()

        End If

    End Sub

    Private Sub frmAttribuerClef_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        Select Case e.KeyCode
            ' In entry mode Escape cancels the edit instead of closing; a second Escape, now in
            ' consultation mode, closes the form.
            Case Keys.Escape : If BoutonsAttribuerClef.ModeEdit = ControlsLook.ModeEdit.Saisie Then

                BoutonsAttribuerClef.PerformAnnulerClick()

            Else

                Me.Close()

            End If
        End Select

    End Sub

    Private Sub cmdFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFermer.Click

        ' Cancelling first drops the in-memory moves and raises ModeSaisieChanged(False) before
        ' the form closes.
        If BoutonsAttribuerClef.ModeEdit = ControlsLook.ModeEdit.Saisie Then

            BoutonsAttribuerClef.PerformAnnulerClick()

        End If

        Me.Close()

    End Sub

    ''' <summary>
    ''' Only the held grid becomes editable, so loan dates and notes are typed in its child rows;
    ''' the available grid stays read-only and rows leave it only through the Add button.
    ''' </summary>
    Private Sub BoutonsAttribuerClef_ModifierClick() Handles BoutonsAttribuerClef.ModifierClick

        grdClefsDetenues.ModeEdit = ControlsLook.ModeEdit.Saisie

        cmdAjouter.Visible = True
        cmdSupprimer.Visible = True

        RaiseEvent ModeSaisieChanged(True)

    End Sub

    Private Sub BoutonsAttribuerClef_ValiderClick() Handles BoutonsAttribuerClef.ValiderClick

        ' Contrôle validité saisie.
        If IsSaisieValideDetailPret() Then

            ' The date checks run in any mode, but saving happens only in entry mode; the reload
            ' below then replaces both grids with what the database now holds.
            If BoutonsAttribuerClef.ModeEdit = ControlsLook.ModeEdit.Saisie Then

                ' Modifie les attributions de clé.
                UpdateAttributionsClef()

            End If

            cmdAjouter.Visible = False
            cmdSupprimer.Visible = False

            RaiseEvent ModeSaisieChanged(False)

            ' Mise à jour des listes.
            SelectListesClef()

        Else

            ' When a date is invalid nothing is saved or reloaded; the validation has already
            ' focused the faulty cell with its message, and Cancel reports the refusal back to the
            ' button bar.
            BoutonsAttribuerClef.Cancel = True

        End If

    End Sub

    ''' <summary>
    ''' Reloading from the database discards every move and edit made since Modifier was clicked.
    ''' </summary>
    Private Sub BoutonsAttribuerClef_AnnulerClick() Handles BoutonsAttribuerClef.AnnulerClick

        cmdAjouter.Visible = False
        cmdSupprimer.Visible = False

        RaiseEvent ModeSaisieChanged(False)

        SelectListesClef()

    End Sub

    Private Sub cmdAjouter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAjouter.Click
        AttribuerCle()
    End Sub
    
    Private Sub cmdSupprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSupprimer.Click
        RestituerCle()
    End Sub

    ''' <summary>
    ''' Fills the available grid, then the held grid, then puts the held grid back into consultation
    ''' and refreshes the Add/Remove enabled state.
    ''' </summary>
    Private Sub SelectListesClef()

        Dim Requete As String

        Cursor.Current = Affichage.Curseur(Curseurs.Attente)

        ' A family is left out when the host already holds any key of it, and a key is left out
        ' when it appears in any loan. Grouping by family with min(Clef_Id) gives one row per
        ' family holding its lowest free key. For example, with keys 10, 11 and 12 in a family and
        ' 10 lent to another host, the row carries 11; if the host holds 12, the family is absent.
        Requete = _
                    "  SELECT min(GCL_Clef.Clef_Id) As Clef_Id,  gcl_familleclef.FamilleClef_Id, FamilleClef_Lib, CategorieClef_Id, False::boolean As IsAttribuee" & _
                    " FROM GCL_FamilleClef" & _
                    " INNER JOIN GCL_Clef ON GCL_FamilleClef.FamilleClef_Id = GCL_Clef.FamilleClef_Id" & _
                    " LEFT JOIN gcl_pret ON gcl_clef.clef_id = gcl_pret.clef_id" & _
                    " WHERE GCL_Clef.FamilleClef_Id Not In (" & _
                    "   SELECT GCL_Clef.FamilleClef_Id FROM GCL_Pret" & _
                    "   INNER JOIN GCL_Clef ON GCL_Pret.Clef_Id = GCL_Clef.Clef_Id" & _
                    "   WHERE GCL_Pret.Hote_Id = " & _Hote_Id & ")" & _
                    " AND GCL_Clef.Clef_Id Not In (" & vbTab & "SELECT Clef_Id FROM GCL_Pret )" & _
                    " GROUP BY gcl_familleclef.FamilleClef_Id, FamilleClef_Lib, CategorieClef_Id, familleclef_quantite, IsAttribuee" & _
                    " ORDER BY FamilleClef_Lib"

        ' The grid is refilled between BeginUpdate and EndUpdate, so it repaints once; the layout
        ' is applied only when the fill succeeds.
        grdClefsDispos.BeginUpdate()

        ' Charge les données.
        If grdClefsDispos.RempliGrid(Requete, True, False, False, False) Then

            ' Modification du controle du propriétaire.
            Me.ModifGridClefsDispos()

        End If

        grdClefsDispos.EndUpdate()

        SelectListeClefsDetenues()

        grdClefsDetenues.ModeEdit = ControlsLook.ModeEdit.Consultation

        AjusterBoutonsAjoutSuppr()

        Cursor.Current = Affichage.Curseur(Curseurs.Normal)

    End Sub

    ''' <summary>
    ''' Builds a two-band dataset: band 0 holds the host's keys, and band 1 holds loan details
    ''' linked to each key by Clef_Id.
    ''' </summary>
    Private Sub SelectListeClefsDetenues()

        Dim Dataset As New DataSet
        Dim Colonne1 As DataColumn
        Dim Colonne2 As DataColumn
        Dim Relation As DataRelation
        Dim Requete As String

        Cursor.Current = Affichage.Curseur(Curseurs.Attente)

        Requete = _
                    "  SELECT GCL_Clef.Clef_Id,  GCL_Clef.FamilleClef_Id, FamilleClef_Lib, CategorieClef_Id, True::boolean As IsAttribuee" & _
                    " FROM GCL_FamilleClef" & _
                    " INNER JOIN GCL_Clef ON GCL_FamilleClef.FamilleClef_Id = GCL_Clef.FamilleClef_Id" & _
                    " INNER JOIN GCL_Pret ON GCL_Pret.Clef_Id = GCL_Clef.Clef_Id" & _
                    " WHERE GCL_Pret.Hote_Id = " & _Hote_Id & _
                    " ORDER BY FamilleClef_Lib"

        ' Remplit la table des clés détenues.
        If Not BDD.ExecuteSelect(Requete, "Clef", Dataset) Then

            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)

        Else

            ' The UNION adds, for every key never lent, a default detail row dated now with no end
            ' and an empty note. A key moved in from the available grid therefore already has a
            ' child row for the user to fill, and AttribuerCle can focus it.
            Requete = _
                    "  SELECT Clef_Id, Pret_Debut, Pret_Fin, Pret_Note" & _
                    " FROM GCL_Pret" & _
                    " UNION " & _
                    " SELECT Clef_Id, " & Conversion.Convert.ToDateBDD(Now.ToString) & " As Pret_Debut, Null::Date As Pret_Fin, ''::Text As Pret_Note" & _
                    " FROM GCL_Clef" & _
                    " WHERE Clef_Id Not In (SELECT GCL_Pret.Clef_Id FROM GCL_Pret)"

            ' Remplit la table des prêts.
            If Not BDD.ExecuteSelect(Requete, "DetailPret", Dataset) Then

                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)

            Else

                Colonne1 = Dataset.Tables.Item("Clef").Columns("Clef_Id")
                Colonne2 = Dataset.Tables.Item("DetailPret").Columns("Clef_Id")

                ' Creating the relation without constraints lets the detail table keep rows for
                ' keys the host does not hold; only children whose Clef_Id matches a held row
                ' appear under it.
                Relation = New DataRelation("rel", Colonne1, Colonne2, False)
                Dataset.Relations.Add(Relation)

                ' The active row is saved before rebinding and restored after the layout is
                ' applied, so a reload keeps the user's position when that row still exists.
                grdClefsDetenues.BeginUpdate()

                ' Sauvegarde de la ligne active.
                grdClefsDetenues.ActiveRowSave()

                ' Affecte les données.
                grdClefsDetenues.DataSource = Dataset
                grdClefsDetenues.DataBind()

                ' Modification des propriétés du grid.
                ModifGridClefsDetenues()

                ' Restaure la ligne active.
                grdClefsDetenues.ActiveRowRestaure()

                grdClefsDetenues.EndUpdate()

            End If

        End If

        Cursor.Current = Affichage.Curseur(Curseurs.Normal)

    End Sub

    ''' <summary>
    ''' Sets resource captions, hides the id and IsAttribuee columns and shows the category id as a
    ''' dropdown of labels. It then selects the first row, because AttribuerCle reads the selected
    ''' row.
    ''' </summary>
    Private Sub ModifGridClefsDispos()

        Dim Band1 As UltraGridBand = grdClefsDispos.Bands(0)
        Dim col1 As UltraGridColumn = Nothing

        With Band1

            Dim oColumnEnumerator As ColumnEnumerator = Band1.Columns.GetEnumerator()

            Do While (oColumnEnumerator.MoveNext())
                col1 = oColumnEnumerator.Current()
                col1.Header.Caption = rmLibelle.GetString("frmClef." & col1.Key)
            Loop

            .Columns("FamilleClef_Id").Hidden = True
            .Columns("Clef_Id").Hidden = True
            .Columns("IsAttribuee").Hidden = True

            ' RowSelect makes a click select the whole row instead of entering the cell, which
            ' keeps Selected.Rows usable by the Add button.
            .Columns("CategorieClef_Id").CellClickAction = CellClickAction.RowSelect
            .Columns("FamilleClef_Lib").CellClickAction = CellClickAction.RowSelect

            ' The value list maps each CategorieClef_Id to its label, so the cell shows the label
            ' while the data keeps the id.
            .Columns("CategorieClef_Id").ValueList = ListCategorie()
            .Columns("CategorieClef_Id").Style = ColumnStyle.DropDownList
            .Columns("CategorieClef_Id").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate

        End With

        grdClefsDispos.AutoFitStyle = AutoFitStyle.ResizeAllColumns
        grdClefsDispos.RowSelectors = Infragistics.Win.DefaultableBoolean.False

        If grdClefsDispos.Rows.Count > 0 Then grdClefsDispos.Rows(0).Selected = True

        AjusterBoutonsAjoutSuppr()

    End Sub

    ''' <summary>
    ''' Gives both bands their captions and hidden columns, puts date editors on the loan start and
    ''' end columns, and then picks which held row is selected and active.
    ''' </summary>
    Private Sub ModifGridClefsDetenues()

        Dim Band1 As UltraGridBand = grdClefsDetenues.Bands(0)
        Dim Band2 As UltraGridBand = grdClefsDetenues.Bands(1)
        Dim col1 As UltraGridColumn = Nothing
        Dim DefaultEditor As UltraWinEditors.DefaultEditorOwnerSettings

        With Band1

            Dim oColumnEnumerator As ColumnEnumerator = Band1.Columns.GetEnumerator()

            Do While (oColumnEnumerator.MoveNext())
                col1 = oColumnEnumerator.Current()
                col1.Header.Caption = rmLibelle.GetString("frmClef." & col1.Key)
            Loop

            Dim oColumnEnumerator2 As ColumnEnumerator = Band2.Columns.GetEnumerator()

            Do While (oColumnEnumerator2.MoveNext())
                col1 = oColumnEnumerator2.Current()
                col1.Header.Caption = rmLibelle.GetString("frmClef." & col1.Key)
            Loop

            .Columns("FamilleClef_Id").Hidden = True
            .Columns("Clef_Id").Hidden = True
            .Columns("IsAttribuee").Hidden = True

            Band2.Columns("Clef_Id").Hidden = True

            .Columns("CategorieClef_Id").CellClickAction = CellClickAction.RowSelect
            .Columns("FamilleClef_Lib").CellClickAction = CellClickAction.RowSelect

            .Columns("CategorieClef_Id").ValueList = ListCategorie()
            .Columns("CategorieClef_Id").Style = ColumnStyle.DropDownList
            .Columns("CategorieClef_Id").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate

            DefaultEditor = Nothing
            ' The same settings object backs both date editors, so the type and the dd/mm/yy mask
            ' apply to start and end alike.
            DefaultEditor = New UltraWinEditors.DefaultEditorOwnerSettings

            DefaultEditor.DataType = GetType(Date)
            DefaultEditor.MaskInput = "dd/mm/yy"

            Band2.Columns("Pret_Debut").Editor = New DateTimeEditor(New UltraWinEditors.DefaultEditorOwner(DefaultEditor))
            Band2.Columns("Pret_Debut").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate
            Band2.Columns("Pret_Debut").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
            Band2.Columns("Pret_Debut").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals

            Band2.Columns("Pret_Fin").Editor = New DateTimeEditor(New UltraWinEditors.DefaultEditorOwner(DefaultEditor))
            Band2.Columns("Pret_Fin").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate
            Band2.Columns("Pret_Fin").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
            Band2.Columns("Pret_Fin").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals

            Band2.Columns("Pret_Debut").Width = 75
            Band2.Columns("Pret_Fin").Width = 75

        End With

        grdClefsDetenues.AutoFitStyle = AutoFitStyle.ResizeAllColumns
        grdClefsDetenues.RowSelectors = Infragistics.Win.DefaultableBoolean.False

        ' Row 0 is selected by default. When a starting key is set, the loop finds its row, then
        ' selects, expands and activates it. If the key is not among the held rows, oCount stays 0
        ' and the first row is used without being expanded.
        If grdClefsDetenues.Rows.Count > 0 Then

            Dim oRow As UltraGridRow
            Dim oCount As Integer = 0

            If _Clef_Id_Depart <> -1 Then

                grdClefsDetenues.Rows(0).Selected = True

                Dim oRowEnum As RowEnumerator = grdClefsDetenues.Rows.GetEnumerator()

                Do While (oRowEnum.MoveNext())

                    oRow = oRowEnum.Current
                    If oRow.Cells("Clef_Id").Value = _Clef_Id_Depart Then

                        oCount = oRow.Index
                        Exit Do

                    End If
                Loop

            End If

            grdClefsDetenues.Rows(oCount).Selected = True

            If _Clef_Id_Depart <> -1 Then

                grdClefsDetenues.Rows(oCount).Expanded = True
                ' Clearing the starting key here means reloads after Valider or Annuler keep the
                ' normal selection.
                _Clef_Id_Depart = -1

            End If

            grdClefsDetenues.Rows(oCount).Activate()

        End If

        Me.AjusterBoutonsAjoutSuppr()
        ' Commits pending cell edits to the dataset before the user works with the grid.
        grdClefsDetenues.UpdateData()

    End Sub

    ''' <summary>
    ''' Re-queries all categories on each call, ordered by label, so each grid setup gets a fresh
    ''' id-to-label list.
    ''' </summary>
    Private Function ListCategorie() As ValueList

        Dim Liste As New ValueList
        Dim Requete As String

        Cursor.Current = Affichage.Curseur(Curseurs.Attente)

        ' Remplir les libellés des catégories.
        Requete = "  SELECT CategorieClef_Id, CategorieClef_Lib" & _
                    " FROM" & vbTab & "GCL_CategorieClef " & _
                    vbTab & "ORDER BY CategorieClef_Lib"

        Liste = VELRELIA.Global.Controls.RempliValueList(Requete, "CategorieClef_Id", "CategorieClef_Lib")

        Cursor.Current = Affichage.Curseur(Curseurs.Normal)

        Return Liste

    End Function

    ''' <summary>
    ''' Walks every loan detail row under every held key and stops at the first rule broken. It
    ''' focuses the start cell of that row's parent with a message and returns False. A null start
    ''' date skips both checks, and a null end date skips only the second.
    ''' </summary>
    Private Function IsSaisieValideDetailPret() As Boolean

        For Each PARow As UltraGridRow In grdClefsDetenues.Rows

            For Each DetailsRow As UltraGridRow In PARow.ChildBands(0).Rows

                'Date de début
                If Not IsDBNull(DetailsRow.Cells("Pret_Debut").Value) Then
                    ' A start date later than now is refused.
                    If DetailsRow.Cells("Pret_Debut").Value > System.DateTime.Now Then

                        grdClefsDetenues.CellFocus(PARow.Index, CInt(DetailsRow.Cells("Pret_Debut").Column.Index), True, "La date de début ne peut être supérieure à la date courante.")
                        Return False

                    End If
                End If

                'Date de début
                If Not IsDBNull(DetailsRow.Cells("Pret_Debut").Value) Then

                    'Date de fin
                    If Not IsDBNull(DetailsRow.Cells("Pret_Fin").Value) AndAlso _
                        DetailsRow.Cells("Pret_Debut").Value > DetailsRow.Cells("Pret_Fin").Value Then

                        grdClefsDetenues.CellFocus(PARow.Index, CInt(DetailsRow.Cells("Pret_Debut").Column.Index), True, "La date de début ne peut être supérieure à la date de fin de prêt.")
                        Return False

                    End If
                End If

            Next

        Next

        Return True

    End Function

    ''' <summary>
    ''' Saves in two passes, removals first and then additions and changes. Any GestClef call that
    ''' fails ends the method at once, so the rows before it stay saved and the rows after it are
    ''' not processed.
    ''' </summary>
    Private Sub UpdateAttributionsClef()

        Dim Modifie As Boolean = True
        Dim DateDebut, DateFin, Note As String

        ' Boucle sur la liste des clefs disponibles.
        For Each DispoRow As UltraGridRow In grdClefsDispos.Rows

            ' Rows from the query carry False, so a True value here only comes from a held row
            ' moved back by RestituerCle; that is, a key the host gave back.
            Modifie = CBool(DispoRow.Cells("IsAttribuee").Value)

            ' Si la clé était hébergée et qu'elle a été restituée.
            If Modifie Then

                ' Suppression de l'attribution de cette clef.
                If Not GestClef.SupprAttributionClef(_Hote_Id, CInt(DispoRow.Cells("Clef_Id").Value)) Then Exit Sub

            End If

        Next

        Dim ClefModifie As Boolean = False

        DateDebut = ""
        DateFin = ""
        Note = ""

        For Each DetailsRow As UltraGridRow In grdClefsDetenues.Rows

            DateDebut = ""
            DateFin = ""
            Note = ""

            Modifie = CBool(DetailsRow.Cells("IsAttribuee").Value)

            ' A held row with False came from the available grid through AttribuerCle and is new
            ' to the host; rows loaded from the database carry True.
            If Not Modifie Then

                ' The dates and note are taken from the child row's display text; with several
                ' child rows, the last one wins.
                For Each PretRow As UltraGridRow In DetailsRow.ChildBands(0).Rows

                    DateDebut = PretRow.Cells("Pret_Debut").Text
                    DateFin = PretRow.Cells("Pret_Fin").Text
                    Note = PretRow.Cells("Pret_Note").Text

                Next


                ' Ajout de l'attribution de cette clé.
                If Not GestClef.AjoutAttributionClef(_Hote_Id, CInt(DetailsRow.Cells("Clef_Id").Value), DateDebut, DateFin, Note) Then Exit Sub

            Else

                ' A key already held is updated only when at least one of its detail rows was
                ' changed; when several were changed, the last changed row's values are sent.
                ClefModifie = False
                For Each PretRow As UltraGridRow In DetailsRow.ChildBands(0).Rows
                    If PretRow.DataChanged = True Then
                        ClefModifie = True
                        DateDebut = PretRow.Cells("Pret_Debut").Text
                        DateFin = PretRow.Cells("Pret_Fin").Text
                        Note = PretRow.Cells("Pret_Note").Text
                    End If
                Next

                If ClefModifie Then

                    ' Modif attribution de clé.
                    If Not GestClef.ModifAttributionClef(_Hote_Id, CInt(DetailsRow.Cells("Clef_Id").Value), DateDebut, DateFin, Note) Then Exit Sub

                End If
            End If

        Next

    End Sub

    ''' <summary>
    ''' Moves the selected available row into the held grid's dataset, then opens its detail row for
    ''' input and removes it from the available grid.
    ''' </summary>
    Private Sub AttribuerCle()

        Dim ItemGrid, PretGrid As UltraGridRow

        If grdClefsDispos.Selected.Rows.Count > 0 Then

            ' Affecte à la grille des clés détenues le contenu de la ligne sélectionnée dans la grille des clés disponibles.
            With CType(grdClefsDetenues.DataSource, DataSet)

                ' Values are copied by position, which relies on both queries returning Clef_Id,
                ' FamilleClef_Id, FamilleClef_Lib, CategorieClef_Id and IsAttribuee in the same
                ' order. IsAttribuee stays False, marking the key as newly attributed.
                .Tables(0).Rows.Add(New Object() {grdClefsDispos.Selected.Rows(0).Cells(0).Value, _
                                                grdClefsDispos.Selected.Rows(0).Cells(1).Value, _
                                                grdClefsDispos.Selected.Rows(0).Cells(2).Value, _
                                                grdClefsDispos.Selected.Rows(0).Cells(3).Value, grdClefsDispos.Selected.Rows(0).Cells(4).Value})

            End With

            ' Active la ligne ajoutée dans la grille des clés détenue.
            For Each ItemGrid In grdClefsDetenues.Rows

                ' Vérification de l'ID de la clef.
                If ItemGrid.Cells("Clef_Id").Value = grdClefsDispos.Selected.Rows(0).Cells("Clef_Id").Value Then

                    ItemGrid.Selected = True
                    ItemGrid.Activate()
                    ItemGrid.Expanded = True

                    ' Parcourt les sous lignes de la grille des clés détenue.
                    For Each PretGrid In ItemGrid.ChildBands(0).Rows
                        ' Puts the cursor on the loan end date of the new key's default detail
                        ' row, the value most likely to need entering.
                        grdClefsDetenues.CellFocus(ItemGrid.Index, CInt(PretGrid.Cells("Pret_Fin").Column.Index), True)
                    Next

                    Exit For

                End If

            Next

            ' Supprime la ligne sélectionnée dans la grille des clés disponibles.
            grdClefsDispos.Selected.Rows(0).Delete(False)
            ' Reselecting the first row keeps Selected.Rows non-empty for the next Add.
            If grdClefsDispos.Rows.Count > 0 Then grdClefsDispos.Rows(0).Selected = True

            Me.AjusterBoutonsAjoutSuppr()

        End If

    End Sub

    ''' <summary>
    ''' Moves the selected held row back to the available grid in memory, carrying IsAttribuee True
    ''' so that UpdateAttributionsClef deletes the attribution on validation.
    ''' </summary>
    Private Sub RestituerCle()

        If grdClefsDetenues.Selected.Rows.Count > 0 Then

            ' Ajoute une ligne à la grille des clés disponibles.
            Dim DispoRow As UltraGridRow = grdClefsDispos.Bands(0).AddNew()

            ' Cells are copied by index, which relies on both grids' band 0 having the same column
            ' order.
            For i As Integer = 0 To DispoRow.Cells.Count - 1

                ' Affecte à la ligne ajoutée dans la grille des clefs disponibles, les informations de la ligne sélectionnée dans la grille des clés détenues.
                DispoRow.Cells(i).Value = grdClefsDetenues.Selected.Rows(0).Cells(i).Value

            Next

            ' The new row is appended at the end; this moves it to its place under any sort active
            ' on the grid.
            DispoRow.RefreshSortPosition()
            DispoRow.Selected = True

            ' Supprime la ligne sélectionnée dans la grille des clés détenues.
            grdClefsDetenues.Selected.Rows(0).Delete(False)

            ' Sélectionne une nouvelle ligne des clés détenues.
            If grdClefsDetenues.Rows.Count > 0 Then grdClefsDetenues.Rows(0).Selected = True

            ' Enables or disables Add and Remove to match the row counts left after the move.
            Me.AjusterBoutonsAjoutSuppr()

        End If

    End Sub

    ''' <summary>
    ''' Affiche ou non les boutons d'ajout et de suppression de clés.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AjusterBoutonsAjoutSuppr()

        ' Enabled follows whether each grid has rows, while Visible is driven by the edit mode
        ' handlers, so an empty grid leaves its button shown but unusable.
        If grdClefsDispos.Rows.Count > 0 Then cmdAjouter.Enabled = True Else cmdAjouter.Enabled = False

        If grdClefsDetenues.Rows.Count > 0 Then cmdSupprimer.Enabled = True Else cmdSupprimer.Enabled = False


    End Sub

End Class
