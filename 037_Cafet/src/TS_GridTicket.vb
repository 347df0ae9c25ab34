' Keeps a customer ticket as a DataTable bound to an Infragistics UltraGrid and tracks running
' point and money totals for it. Init must run first: it builds the table schema, binds it to the
' grid and hides the internal columns, and most other members dereference that table. AddArticle
' and RepriseTicket add lines and raise the totals. RemoveRowSelect lowers them by deleting a
' line, lowering its quantity or, in reprise mode, adding a negative counter line. Row positions
' in the grid and in the table are used as the same index throughout, so lines stay in insertion
' order.
Imports VELRELIA.Global
Imports VELRELIA.Message
Imports VELRELIA.Passe
Imports VELRELIA.Conversion
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.ControlsLook

Public Class TS_GridTicket

#Region " Variables "
    Private _Article_Id As Integer = -1
    ''' <summary>
    ''' Decremented by AddArticle each time a formula component fills a new slot rather than
    ''' replacing an unvalidated one.
    ''' </summary>
    Private _NbArticlesDansFormule As Integer = 1
    Private _DataTable As DataTable = Nothing
    Private _NumSerie As String = ""
    Private _NumTicket As Integer = 0
    ''' <summary>
    ''' Money per point, scaled by 100: a line's amount is points * _PointValue / 100, so 100 means
    ''' one money unit per point.
    ''' </summary>
    Private _PointValue As Integer = 0
    Private _RepriseMontant As Integer
    ''' <summary>
    ''' Copied into the Reprise column of every new line, and switches RemoveRowSelect to adding
    ''' counter lines; only Clear sets it back to False.
    ''' </summary>
    Private _Reprise As Boolean = False
    ''' <summary>
    ''' Running totals, raised by AddArticle and lowered or recomputed by RemoveRowSelect; Clear
    ''' resets both to zero.
    ''' </summary>
    Private _TotalPoints As Integer = 0
    Private _TotalArgent As Integer = 0
#End Region

#Region "Evènements"
    Public Event BeforeSelectChange As BeforeSelectChangeHandler

    ''' <summary>
    ''' Relays the grid's selection change to subscribers of this control, passing the same event
    ''' arguments.
    ''' </summary>
    Private Sub grdTicket_BeforeSelectChange(ByVal sender As Object, ByVal e As BeforeSelectChangeEventArgs) Handles grdTicket.BeforeSelectChange
        OnBeforeSelectChange(e)
    End Sub
#End Region

#Region "Proprietes"

    <ComponentModel.Browsable(False)>
    Public Property Article_Id() As Integer
        Get
            Return _Article_Id
        End Get
        Set(ByVal value As Integer)
            _Article_Id = value
        End Set
    End Property

    ''' <summary>
    ''' Sert à savoir combien on doit enlever d'article dans la formule en retirant un article en trop
    ''' </summary>
    ''' <value>Integer</value>
    Public Property NbArticlesDansFormule As Integer
        Get
            Return _NbArticlesDansFormule
        End Get
        Set(value As Integer)
            _NbArticlesDansFormule = value
        End Set
    End Property

    <ComponentModel.Browsable(False)>
    Public Property DataTable() As DataTable
        Get
            Return _DataTable
        End Get
        Set(ByVal value As DataTable)
            _DataTable = value
        End Set
    End Property

    <ComponentModel.Browsable(False)>
    Public ReadOnly Property IsEmpty() As Boolean
        Get
            ' False both when Init has not run yet and when the table holds rows.
            Return _DataTable IsNot Nothing AndAlso _DataTable.Rows.Count = 0
        End Get
    End Property

    <ComponentModel.Browsable(False)>
    Public Property NumSerie() As String
        Get
            Return _NumSerie
        End Get
        Set(ByVal value As String)
            _NumSerie = value
        End Set
    End Property

    <ComponentModel.Browsable(False)>
    Public Property NumTicket() As Integer
        Get
            Return _NumTicket
        End Get
        Set(ByVal value As Integer)
            _NumTicket = value
        End Set
    End Property

    <ComponentModel.Browsable(False)>
    Public ReadOnly Property OnePlateau() As Boolean
        Get
            ' True when no line has Article_Plateau = False, which includes an empty ticket;
            ' throws if Init has not run.
            Return _DataTable.Select("Article_Plateau = False").Length = 0
        End Get
    End Property

    <ComponentModel.Browsable(False)>
    Public Property PointValue() As Integer
        Get
            Return _PointValue
        End Get
        Set(ByVal value As Integer)
            _PointValue = value
        End Set
    End Property

    <ComponentModel.Browsable(False)>
    Public Property RepriseMontant() As Integer
        Get
            Return _RepriseMontant
        End Get
        Set(ByVal value As Integer)
            _RepriseMontant = value
        End Set
    End Property

    <ComponentModel.Browsable(False)>
    Public Property Reprise() As Boolean
        Get
            Return _Reprise
        End Get
        Set(ByVal value As Boolean)
            _Reprise = value
        End Set
    End Property

    <ComponentModel.Browsable(False)>
    Public ReadOnly Property RowsCount() As Integer
        Get
            Return _DataTable.Rows.Count
        End Get
    End Property

    <ComponentModel.Browsable(False)>
    Public ReadOnly Property RowSelect() As UltraGridRow
        Get
            ' Selection is single-row (see ModifGridTicket), so at most the first selected row
            ' matters.
            If grdTicket.Selected.Rows.Count > 0 Then
                Return grdTicket.Selected.Rows(0)
            Else
                Return Nothing
            End If
        End Get
    End Property

    <ComponentModel.Browsable(False)>
    Public ReadOnly Property RowSelected() As Boolean
        Get
            Return grdTicket.Selected.Rows.Count > 0
        End Get
    End Property

    <ComponentModel.Browsable(False)>
    Public ReadOnly Property TotalPoints() As Integer
        Get
            Return _TotalPoints
        End Get
    End Property

    <ComponentModel.Browsable(False)>
    Public Property TotalArgent() As Integer
        Get
            Return _TotalArgent
        End Get
        Set(ByVal value As Integer)
            _TotalArgent = value
        End Set
    End Property

#End Region

#Region "Fonctions Privées"

    ''' <summary>
    ''' Fonction qui permet de modifier la visibilité des colonnes du grid
    ''' </summary>
    Private Sub ModifGridTicket()

        ' Columns can only be configured after DataBind has created them from the table schema,
        ' which is why Init calls this last.
        With grdTicket.DisplayLayout.Bands(0)
            .Columns("ArticleInfo").Hidden = True
            .Columns("Article_Id").Hidden = True
            .Columns("Article_Nb_Points").Hidden = True
            .Columns("Article_Detache").Hidden = True
            .Columns("Article_Plateau").Hidden = True
            .Columns("Article_Prix_Revient").Hidden = True
            .Columns("Reprise").Hidden = True
            .Columns("Remise").Hidden = True
            .Columns("Id").Hidden = True
            .Columns("Tva_Taux").Hidden = True
            .Columns("Formule_Id").Hidden = True
            .Columns("Formule").Hidden = True
            .Columns("FormuleSupprimee").Hidden = True
            .Columns("FormuleValidee").Hidden = True
            .Columns("Famille_Id").Hidden = True
            .Columns("SousFamille_Id").Hidden = True
            .Columns("Precommande_Id").Hidden = True
            .Columns("ArticleOffert").Hidden = True

            ' Exactly one of the two amount columns is visible, chosen by the bCFTAfficherEnPoints
            ' setting.
            .Columns("Prix_Montant").Hidden = Variables.ConfigEVROTEC.Value("bCFTAfficherEnPoints", False)
            .Columns("Point_Montant").Hidden = Not Variables.ConfigEVROTEC.Value("bCFTAfficherEnPoints", False)

            .ColHeadersVisible = False

            .Columns("Prix_Montant").CellAppearance.TextHAlign = HAlign.Right
            .Columns("Point_Montant").CellAppearance.TextHAlign = HAlign.Right
            .Columns("Article_Lib").Width = 200
            .Columns("Nb_Article").Width = 50
            .Columns("Char").Width = 30

            .Columns("Nb_Article").CellAppearance.TextHAlign = HAlign.Right
            .Columns("Char").CellAppearance.TextHAlign = HAlign.Center
            ' Clicking any cell selects the whole row, which is what RowSelect and RemoveRowSelect
            ' read.
            .Override.CellClickAction = CellClickAction.RowSelect
            .Override.RowSelectors = DefaultableBoolean.False
        End With

        grdTicket.DisplayLayout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
        grdTicket.DisplayLayout.Override.SelectTypeRow = SelectType.Single

    End Sub

#End Region

#Region "Fonctions Publiques"

    Public Sub AddArticle(ArticleInfo As ArticleEventArgs)
        AddArticle(ArticleInfo, False)
    End Sub

    ''' <summary>
    ''' Adds one unit of an article and updates the totals, taking one of three paths: formula
    ''' component, new standalone or header line, or an extra unit on an existing standalone line.
    ''' ModeForfait makes tray articles free on a new line.
    ''' </summary>
    Public Sub AddArticle(ArticleInfo As ArticleEventArgs, ByVal ModeForfait As Boolean)
        Dim PtValue As Integer = _PointValue
        Dim PointMontant As Integer
        Dim PartMontant As Integer
        Dim drow As DataRow
        Dim FindedRows() As DataRow
        Dim FindedRow As Integer
        Dim bSelectRow = True

        'Recherche de la ligne dans le dataTable
        FindedRows = _DataTable.Select("Article_Id = " & ArticleInfo.Article_Id & " AND (Formule_Id IS NULL OR Formule_Id = -1) AND Formule = False")

        ' Formula component path, for a plain article whose Formule_Id is neither the empty value
        ' nor -1. Its price shows as zero and PartMontant stays 0, so only the points reach the
        ' totals.
        If Not TypeOf ArticleInfo Is FormuleEventArgs AndAlso ArticleInfo.Formule_Id <> Nothing AndAlso ArticleInfo.Formule_Id <> -1 Then

            bSelectRow = False
            PointMontant = ArticleInfo.Nb_Points
            ' Replaces the most recent unvalidated component of the same formula and family, so
            ' picking another item in that family overwrites the choice. Once ValideFormule has
            ' run, a new line is added instead.
            FindedRows = _DataTable.Select("Formule_Id = " & ArticleInfo.Formule_Id & " AND Formule = False AND FormuleValidee = False AND Famille_Id <> -1 AND Famille_Id = " & ArticleInfo.Famille_Id)
            If FindedRows.Length > 0 Then
                drow = _DataTable.Rows.Item(_DataTable.Rows.IndexOf(FindedRows(FindedRows.Length - 1)))
            Else
                drow = _DataTable.NewRow
                _DataTable.Rows.Add(drow)
                _NbArticlesDansFormule -= 1
            End If

            drow("ArticleInfo") = ArticleInfo
            drow("Article_Id") = ArticleInfo.Article_Id
            ' The two leading spaces indent components under their formula header in the grid.
            drow("Article_Lib") = Space(2) & ArticleInfo.Libelle
            drow("Article_Nb_Points") = ArticleInfo.Nb_Points
            drow("Prix_Montant") = 0.ToString("0.00")
            drow("Article_Prix_Revient") = ArticleInfo.Prix_Revient
            drow("Article_Detache") = False
            drow("Reprise") = _Reprise
            drow("Remise") = False
            ' A blank Char sets components apart from other lines, which get the column default
            ' "x".
            drow("Char") = " "
            drow("Formule_Id") = ArticleInfo.Formule_Id
            drow("Famille_Id") = ArticleInfo.Famille_Id
            drow("SousFamille_Id") = ArticleInfo.SousFamille_Id
            drow("Formule") = False
            drow("Nb_Article") = 1
            drow("Article_Plateau") = False
            drow("ArticleOffert") = ArticleInfo.ArticleOffert

            ' Not used for selection here, because bSelectRow is False on this path.
            FindedRow = grdTicket.Rows.Count - 1

        ElseIf FindedRows.Length = 0 Then

            ' AndAlso binds tighter than OrElse: the line is free when the article is offered, or
            ' when it is a tray in forfait mode. Otherwise it carries the article's points.
            PointMontant = IIf(ModeForfait AndAlso ArticleInfo.Plateau OrElse ArticleInfo.ArticleOffert, 0, ArticleInfo.Nb_Points)
            drow = _DataTable.NewRow
            drow("ArticleInfo") = ArticleInfo
            drow("Article_Id") = ArticleInfo.Article_Id
            drow("Article_Lib") = IIf(ArticleInfo.ArticleOffert, "*", "") & ArticleInfo.Libelle
            drow("Article_Nb_Points") = PointMontant

            ' The If/Else block below writes the final values of Article_Nb_Points, Prix_Montant
            ' and Point_Montant.
            drow("Prix_Montant") = Convert.AmountToDecimal((PointMontant * PtValue) / 100)
            If PointMontant - Int(PointMontant / 100) * 100 = 0 Then
                drow("Point_Montant") = Int(PointMontant / 100)
            Else
                drow("Point_Montant") = Convert.AmountToDecimal(PointMontant)
            End If

            drow("Article_Prix_Revient") = ArticleInfo.Prix_Revient
            drow("Article_Detache") = ArticleInfo.Detache
            drow("Article_Plateau") = ArticleInfo.Plateau
            drow("Reprise") = _Reprise
            drow("Remise") = PointMontant < 0
            drow("Nb_Article") = 1
            drow("Tva_Taux") = ArticleInfo.Tva_Taux
            drow("ArticleOffert") = ArticleInfo.ArticleOffert

            ' TFS8723 - Si l'article est un forfait et si l'option est coché alors le prix du forfait prendra
            ' celui déterminé dans le fichier TarifSelf.csv
            If ArticleInfo.Plateau AndAlso Variables.ConfigEVROTEC.Value("bCFTPtStdSelf", False) Then
                PartMontant = BorneCafet.PassageEnCours.TarifSelf
                PointMontant = IIf(Variables.ConfigEVROTEC.Value("bCFTAfficherEnPoints", False), 0, PartMontant)
                drow("Article_Nb_Points") = PointMontant
                drow("Prix_Montant") = Convert.AmountToDecimal(PartMontant)

                ' Whole hundreds show as a fixed number, for example 300 - Int(3.0) * 100 = 0
                ' gives "3.00". Otherwise, for example 250 - Int(2.5) * 100 = 50, the value goes
                ' through AmountToDecimal.
                If PointMontant - Int(PointMontant / 100) * 100 = 0 Then
                    drow("Point_Montant") = (Int(PointMontant / 100)).ToString("0.00")
                Else
                    drow("Point_Montant") = Convert.AmountToDecimal(PointMontant)
                End If

            Else
                drow("Article_Nb_Points") = PointMontant
                ' The division gives a Double that is narrowed to Integer with banker's rounding,
                ' for example 45 * 150 / 100 = 67.5 becomes 68.
                PartMontant = (PointMontant * PtValue) / 100
                drow("Prix_Montant") = Convert.AmountToDecimal(PartMontant)

                If PointMontant - Int(PointMontant / 100) * 100 = 0 Then
                    drow("Point_Montant") = (Int(PointMontant / 100)).ToString("0.00")
                Else
                    drow("Point_Montant") = Convert.AmountToDecimal(PointMontant)
                End If
            End If

            drow("Article_Prix_Revient") = ArticleInfo.Prix_Revient
            drow("Article_Detache") = ArticleInfo.Detache
            drow("Article_Plateau") = ArticleInfo.Plateau
            drow("Reprise") = _Reprise
            drow("Remise") = PointMontant < 0
            drow("Formule_Id") = ArticleInfo.Formule_Id
            ' A FormuleEventArgs becomes the formula header line; the components added later share
            ' its Formule_Id.
            drow("Formule") = TypeOf ArticleInfo Is FormuleEventArgs
            drow("Nb_Article") = 1

            _DataTable.Rows.Add(drow)

            ' The new row was just appended, so it is the grid's last row.
            FindedRow = grdTicket.Rows.Count - 1

        Else

            ' Extra unit on an existing line: the totals grow by the stored unit points and the
            ' unit price read back from Prix_Montant.
            drow = FindedRows(0)

            drow("Nb_Article") += 1

            PointMontant = drow("Article_Nb_Points")
            PartMontant = Convert.AmountToInteger(drow("Prix_Montant"))

            ' Rows are appended with an auto-incremented Id, so the view sorted by Id gives the
            ' row's position in the grid.
            With _DataTable.DefaultView
                .Sort = "Id"
                FindedRow = .Find(drow("Id"))
            End With

        End If

        _TotalPoints += PointMontant
        _TotalArgent += PartMontant

        ' After AddArticle, the added or incremented line is both selected and active, so the
        ' keyboard and the selection agree.
        If bSelectRow Then
            grdTicket.Rows(FindedRow).Selected = True

            ' TFS291272 : on s'assure que la ligne ajoutée à la grille est bien l'active 
            grdTicket.ActiveRow = grdTicket.Rows(FindedRow)
        End If

    End Sub

    ''' <summary>
    ''' The table schema, grid binding, NumTicket, Article_Id and NbArticlesDansFormule are left as
    ''' they are.
    ''' </summary>
    Public Sub Clear()
        If _DataTable IsNot Nothing Then _DataTable.Rows.Clear()
        _TotalArgent = 0
        _TotalPoints = 0
        _PointValue = 0
        _Reprise = False
        _NumSerie = ""
        _RepriseMontant = 0
    End Sub

    ''' <summary>
    ''' Must be called once before any other member that touches the table; calling it again
    ''' replaces the table and rebinds the grid.
    ''' </summary>
    Public Sub Init()

        _DataTable = New DataTable
        'TFS#8082 - Passage au format du Tarif 3 (2 décimales)
        With _DataTable
            .Columns.Add("Article_Lib", GetType(System.String))
            .Columns.Add("Nb_Article", GetType(System.Int32))                       'Nombre 100% piles
            .Columns.Add("Char", GetType(System.Char))
            .Columns.Add("Prix_Montant", GetType(System.String))
            .Columns.Add("Point_Montant", GetType(System.String))
            .Columns.Add("Article_Prix_Revient", GetType(System.Int32))
            .Columns.Add("Article_Id", GetType(System.Int32))                       'Utile dans ajoutarticle (!!! Id de la PI, pas de l'article !!!)
            .Columns.Add("Reprise", GetType(System.Boolean))
            .Columns.Add("Remise", GetType(System.Boolean))
            .Columns.Add("Article_Nb_Points", GetType(System.Int32))                '45 pour un 45cl
            .Columns.Add("Article_Detache", GetType(System.Boolean))
            .Columns.Add("Article_Plateau", GetType(System.Boolean))
            .Columns.Add("Id", GetType(System.Int32))
            .Columns.Add("Tva_Taux", GetType(System.Int32))
            .Columns.Add("Formule_Id", GetType(System.Int32))
            .Columns.Add("Formule", GetType(System.Boolean))
            .Columns.Add("FormuleSupprimee", GetType(System.Boolean))
            .Columns.Add("FormuleValidee", GetType(System.Boolean))
            .Columns.Add("Famille_Id", GetType(System.Int32))
            .Columns.Add("SousFamille_Id", GetType(System.Int32))
            .Columns.Add("Precommande_Id", GetType(System.Int32))
            .Columns.Add("ArticleOffert", GetType(System.Boolean))
            .Columns.Add("ArticleInfo", GetType(ArticleEventArgs))
            .Columns("FormuleSupprimee").DefaultValue = False
            .Columns("FormuleValidee").DefaultValue = False
            .Columns("Formule").DefaultValue = False
            .Columns("ArticleOffert").DefaultValue = False
            ' AddArticle relies on the auto-increment Id to find a line's position through a view
            ' sorted by Id.
            .Columns("Id").AutoIncrement = True
            ' Lines that do not set Char display "x"; formula components overwrite it with a
            ' blank.
            .Columns("Char").DefaultValue = "x"
        End With

        grdTicket.DataSource = _DataTable
        grdTicket.DataBind()

        ModifGridTicket()

    End Sub

    ''' <summary>
    ''' Moves to the next standalone line or formula header, skipping formula components. If none
    ''' follows, the selection stays where it is.
    ''' </summary>
    Public Sub MoveNext()
        If grdTicket.ActiveRow IsNot Nothing Then
            If grdTicket.ActiveRow.Index < grdTicket.Rows.Count - 1 Then
                For MoveIndex As Integer = grdTicket.ActiveRow.Index + 1 To grdTicket.Rows.Count - 1
                    ' A line counts as a stop when it has no formula, has Formule_Id -1, or is a
                    ' formula header.
                    If IsDBNull(_DataTable.Rows(MoveIndex).Item("Formule_Id")) OrElse _DataTable.Rows(MoveIndex).Item("Formule_Id") = -1 OrElse _DataTable.Rows(MoveIndex).Item("Formule") = True Then
                        grdTicket.ActiveRow = grdTicket.Rows(MoveIndex)
                        grdTicket.Rows(MoveIndex).Selected = True
                        Return
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirror of MoveNext, searching backwards toward the first row.
    ''' </summary>
    Public Sub MovePrevious()
        If grdTicket.ActiveRow IsNot Nothing Then
            If grdTicket.ActiveRow.Index > 0 Then
                For MoveIndex As Integer = grdTicket.ActiveRow.Index - 1 To 0 Step -1
                    If IsDBNull(_DataTable.Rows(MoveIndex).Item("Formule_Id")) OrElse _DataTable.Rows(MoveIndex).Item("Formule_Id") = -1 OrElse _DataTable.Rows(MoveIndex).Item("Formule") = True Then
                        grdTicket.ActiveRow = grdTicket.Rows(MoveIndex)
                        grdTicket.Rows(MoveIndex).Selected = True
                        Return
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes one unit of the selected line and updates the totals. A row must be selected, since
    ''' the first selected row is read without a check.
    ''' </summary>
    Public Sub RemoveRowSelect()
        Dim iRowCount As Integer
        Dim iNbPoints As Integer
        Dim drow As UltraGridRow
        Dim bRemise As Boolean
        Dim bIsFormule As Boolean = False

        drow = grdTicket.Selected.Rows.Item(0)
        bRemise = drow.Cells("Remise").Value
        ' iRowCount is the row to select afterwards. It starts at the current index, which after a
        ' deletion points to the row that slides into its place.
        iRowCount = drow.Index

        ' Deleting a formula header first deletes its components, which directly follow it with
        ' the same Formule_Id. RemoveAt shifts the next row into iIndex, so the index does not
        ' advance.
        If Not IsDBNull(drow.Cells("Formule").Value) AndAlso drow.Cells("Formule").Value = True Then
            bIsFormule = True
            Dim iFormId As Integer = drow.Cells("Formule_Id").Value
            Dim iIndex As Integer = drow.Index + 1
            While iIndex <= _DataTable.Rows.Count - 1 AndAlso Not IsDBNull(_DataTable.Rows(iIndex).Item("Formule_Id")) AndAlso _DataTable.Rows(iIndex).Item("Formule_Id") = iFormId AndAlso _DataTable.Rows(iIndex).Item("Formule") = False
                _DataTable.Rows.RemoveAt(iIndex)
            End While
        End If

        iNbPoints = drow.Cells("Article_Nb_Points").Value

        ' When the last row disappears, the selection falls back to the previous row, or to -1
        ' when the ticket becomes empty.
        If iRowCount = grdTicket.Rows.Count - 1 Then
            If grdTicket.Selected.Rows(0).Cells("Nb_Article").Value = 1 Then
                If iRowCount = 0 Then
                    iRowCount = -1
                Else
                    iRowCount = drow.Index - 1
                End If
            End If
        End If

        ' In reprise mode lines are not deleted. A counter line of the same article with the
        ' opposite sign records what is taken back.
        If drow.Cells("Reprise").Value Then
            If drow.Cells("Nb_Article").Value < 0 Then
                Exit Sub
            Else
                ' Finds an existing counter line: negative points that are not a discount,
                ' positive points that are a discount, or zero points with a negative price text.
                Dim FindedRows() As DataRow = _DataTable.Select("Article_Id = " & drow.Cells("Article_Id").Value & " AND ( (Article_Nb_Points < 0 AND Not Remise) Or (Article_Nb_Points > 0 AND Remise) OR (Article_Nb_Points = 0 AND Prix_Montant LIKE '-*') )")
                Dim FindedNbFormules As Integer
                If FindedRows.Length > 0 Then
                    FindedNbFormules = _DataTable.Select("Article_Id = " & drow.Cells("Article_Id").Value & " AND Formule = True").Length

                    ' Stops when everything has already been taken back. For a formula, the
                    ' counter count is compared with the number of formula headers for that
                    ' article; otherwise it is compared with the selected line's quantity.
                    If (bIsFormule AndAlso FindedRows(0).Item("Nb_Article") - FindedNbFormules = 0) OrElse (Not bIsFormule AndAlso FindedRows(0).Item("Nb_Article") - drow.Cells("Nb_Article").Value = 0) Then
                        Exit Sub
                    End If
                    If bIsFormule Then _DataTable.Rows(drow.Index).Item("FormuleSupprimee") = True
                    FindedRows(0)("Nb_Article") += 1
                    With _DataTable
                        .DefaultView.Sort = "Id"
                    End With
                Else
                    If bIsFormule Then _DataTable.Rows(drow.Index).Item("FormuleSupprimee") = True
                    Dim drowReprise As DataRow = _DataTable.NewRow
                    drowReprise.Item("Article_Id") = drow.Cells("Article_Id").Value
                    drowReprise.Item("Article_Lib") = drow.Cells("Article_Lib").Text
                    drowReprise.Item("Article_Nb_Points") = -1 * drow.Cells("Article_Nb_Points").Value
                    ' Flips the sign in the text, for example "2.50" becomes "-2.50". For a
                    ' discount, whose amounts are already negative, "-1.00" becomes "1.00".
                    drowReprise.Item("Prix_Montant") = IIf(bRemise, drow.Cells("Prix_Montant").Text.Replace("-", ""), "-" & drow.Cells("Prix_Montant").Text)
                    drowReprise.Item("Point_Montant") = IIf(bRemise, drow.Cells("Point_Montant").Text.Replace("-", ""), "-" & drow.Cells("Point_Montant").Text)
                    drowReprise.Item("Article_Prix_Revient") = drow.Cells("Article_Prix_Revient").Text
                    drowReprise.Item("Article_Detache") = False
                    drowReprise.Item("Article_Plateau") = drow.Cells("Article_Plateau").Value
                    drowReprise.Item("Reprise") = _Reprise
                    drowReprise.Item("Remise") = bRemise
                    drowReprise.Item("Nb_Article") = 1
                    _DataTable.Rows.Add(drowReprise)
                    ' The counter line is appended last, so it becomes the row to select.
                    iRowCount = grdTicket.Rows.Count - 1
                End If
            End If
        ElseIf drow.Cells("Nb_Article").Value = 1 Then
            _DataTable.Rows.RemoveAt(drow.Index)
            If iRowCount >= 0 Then
                grdTicket.ActiveRow = grdTicket.Rows(iRowCount)
                grdTicket.Rows.Item(iRowCount).Selected = True
            End If
        Else
            ' Quantity above one: only the count drops, and DataBind refreshes the grid display.
            drow.Cells("Nb_Article").Value -= 1
            grdTicket.DataBind()
        End If

        If iRowCount >= 0 Then
            _TotalPoints -= iNbPoints
            ' The money total is recomputed from points rather than reduced, for example 450
            ' points at a point value of 150 give 450 * 150 / 100 = 675.
            _TotalArgent = _TotalPoints * _PointValue / 100
            grdTicket.Rows(iRowCount).Selected = True
            ' TFS291272 : on s'assure que la ligne active est bien celle sélectionnée
            grdTicket.ActiveRow = grdTicket.Rows(iRowCount)
        Else
            ' A negative target means the ticket is now empty, so both totals start again from
            ' zero.
            _TotalPoints = 0
            _TotalArgent = 0
        End If

    End Sub

    ''' <summary>
    ''' Switches the ticket to reprise mode and derives the point value from the article's amount,
    ''' for example amount 300 for 200 points gives 300 / 200 * 100 = 150. Zero points leave a value
    ''' of 0.
    ''' </summary>
    Public Sub RepriseTicket(ArticleInfo As ArticleEventArgs)
        _Reprise = True
        If ArticleInfo.Nb_Points <> 0 Then
            _PointValue = ArticleInfo.Article_Mnt / ArticleInfo.Nb_Points * 100
        Else
            _PointValue = 0
        End If
        ' Added without forfait mode, so a tray keeps its points.
        AddArticle(ArticleInfo)
    End Sub

    ''' <summary>
    ''' Locks every current formula line, so the next formula component AddArticle receives starts a
    ''' new line instead of replacing one.
    ''' </summary>
    Public Sub ValideFormule()
        For Each ligne As DataRow In _DataTable.Select("Formule_Id Is Not Null AND Formule_Id > 0 AND FormuleValidee = False")
            ligne.Item("FormuleValidee") = True
        Next
    End Sub

#End Region

    ''' <summary>
    ''' Overridable so a derived control can change or suppress the relayed event.
    ''' </summary>
    Protected Overridable Sub OnBeforeSelectChange(ByVal e As BeforeSelectChangeEventArgs)
        RaiseEvent BeforeSelectChange(Me, e)
    End Sub

    Public Delegate Sub BeforeSelectChangeHandler(ByVal sender As Object, ByVal e As BeforeSelectChangeEventArgs)

End Class
