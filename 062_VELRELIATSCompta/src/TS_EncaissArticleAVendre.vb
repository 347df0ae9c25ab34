' A drop-down control that lists articles with an editable quantity and sale price, computes each
' row's amount and the total of all rows, shows the total in a label and raises ChangeMontant.
' Init must be called first: it seeds the total, fills the grid from the database or from a
' supplied table, then displays the total. Every quantity or price edit, whether typed or made
' with the plus and minus editor buttons, goes through grdArticle_CellChange, which recomputes the
' whole total. The control expects to be hosted in a DropDownForm: it positions that parent when
' shown and hides it on OK or Escape.
Imports VELRELIA.[Global]
Imports VELRELIA.Database
Imports VELRELIA.Config
Imports VELRELIA.ControlsLook
Imports VELRELIA.Ressources
Imports VELRELIA.Conversion
Imports VELRELIA.Affichage
Imports VELRELIA.Environnement

Public Class TS_EncaissArticleAVendre

#Region "Membres"

#Region "Propriétés"
    Private _Hote_Id As Integer
    Public Property Hote_Id() As Integer
        Get
            Return _Hote_Id
        End Get
        Set(ByVal Value As Integer)
            _Hote_Id = Value
        End Set
    End Property

    Private _Hote_Elecom As VELRELIA.[Global].TypeHote
    Public Property Hote_Elecom() As VELRELIA.[Global].TypeHote
        Get
            Return _Hote_Elecom
        End Get
        Set(ByVal Value As VELRELIA.[Global].TypeHote)
            _Hote_Elecom = Value
        End Set
    End Property

    Private _Etab_Id As Integer
    Public Property Etab_Id() As Integer
        Get
            Return _Etab_Id
        End Get
        Set(ByVal Value As Integer)
            _Etab_Id = Value
        End Set
    End Property

    Private _Appli_Id As Integer
    Public Property Appli_Id() As Integer
        Get
            Return _Appli_Id
        End Get
        Set(ByVal Value As Integer)
            _Appli_Id = Value
        End Set
    End Property

    Private _LocationSouhaitee As Point
    Public Property LocationSouhaitee() As Point
        Get
            Return _LocationSouhaitee
        End Get
        Set(ByVal Value As Point)
            _LocationSouhaitee = Value
        End Set
    End Property


    ''' <summary>
    ''' Total in integer amount units. Init seeds it with a prior total, and grdArticle_CellChange
    ''' replaces it with the sum over every row.
    ''' </summary>
    Private _Montant As Integer
    Public ReadOnly Property Montant() As Integer
        Get
            Return _Montant
        End Get
    End Property

#End Region

#Region "Variables"
    ''' <summary>
    ''' Read by ModifGridArticle to fetch each column caption under the key
    ''' "TS_EncaissArticleAVendre." followed by the column key.
    ''' </summary>
    Private rmLibelle As System.Resources.ResourceManager
#End Region
#End Region

    ''' <summary>
    ''' The parent is moved to LocationSouhaitee only while its X is 0; a parent already placed at
    ''' any other X keeps its position. Me.Parent must not be Nothing here.
    ''' </summary>
    Private Sub TS_EncaissArticleAVendre_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        If Me.Visible Then
            If Me.Parent.Location.X = 0 Then
                Me.Parent.Location = LocationSouhaitee
            End If
        End If
    End Sub

    ''' <summary>
    ''' Raised after every recomputation with the new total, before the label is refreshed.
    ''' </summary>
    Public Event ChangeMontant(ByVal Montant As Integer)

    ''' <summary>
    ''' Commits the pending edit so the cells' Text reflects it, recomputes the edited row's amount,
    ''' then sums every row into _Montant. Any exception escaping the inner Try blocks ends the
    ''' method silently, with no event and no label update.
    ''' </summary>
    Private Sub grdArticle_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdArticle.CellChange
        Try
            grdArticle.UpdateData()

            ' The total is rebuilt from scratch by the loop below, so the value seeded by Init is
            ' discarded at the first edit.
            _Montant = 0

            Dim strNewNb_Article As String = String.Empty
            Dim intNewNb_Article As Integer = 0
            Dim strNewArticlePrixVente As String = String.Empty
            Dim doubleNewArticlePrixVente As Double = 0.0


            ' Underscores are removed so mask placeholders do not break the conversion; an empty
            ' result counts as 0.
            strNewNb_Article = e.Cell.Row.Cells("Nb_Article").Text.Replace("_", "")

            Try
                ' IIf returns Object, and the string is converted implicitly to Integer;
                ' non-numeric text throws, and both the local count and the cell are then reset to
                ' 0.
                intNewNb_Article = IIf(strNewNb_Article.Length > 0, strNewNb_Article, 0)
            Catch ex As Exception
                intNewNb_Article = 0
                e.Cell.Row.Cells("Nb_Article").Value = 0
            End Try

            strNewArticlePrixVente = e.Cell.Row.Cells("Article_Prix_Vente").Text.Replace("_", "")

            Try
                doubleNewArticlePrixVente = IIf(strNewArticlePrixVente.Length > 0, strNewArticlePrixVente, 0)
            Catch ex As Exception
                doubleNewArticlePrixVente = 0.0
                e.Cell.Row.Cells("Article_Prix_Vente").Value = 0
            End Try

            ' The price goes through AmountToInteger before being multiplied by the count, so the
            ' product is an integer amount. AmountToDecimal formats it back, padded to 8
            ' characters and prefixed with "= " to match the SQL default column.
            e.Cell.Row.Cells("TS_Montant").Value = "= " + Convert.AmountToDecimal(Convert.AmountToInteger(doubleNewArticlePrixVente) * intNewNb_Article).PadLeft(8)

            grdArticle.UpdateData()
            Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow

            ' Every row is summed, not only the edited one. Here a failed conversion is not caught
            ' per cell; it falls to the outer Catch, which skips the event and the label update.
            For Each row In grdArticle.Rows

                strNewNb_Article = row.Cells("Nb_Article").Text.Replace("_", "")
                intNewNb_Article = IIf(strNewNb_Article.Length > 0, strNewNb_Article, 0)

                strNewArticlePrixVente = row.Cells("Article_Prix_Vente").Text.Replace("_", "")
                doubleNewArticlePrixVente = IIf(strNewArticlePrixVente.Length > 0, strNewArticlePrixVente, 0)

                _Montant += (Convert.AmountToInteger(doubleNewArticlePrixVente) * intNewNb_Article)

            Next

            RaiseEvent ChangeMontant(_Montant)

            AfficheMontantVente()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Attached by AddHandler in ModifGridArticle rather than by Handles. e.Context is the grid
    ''' cell whose editor button was pressed.
    ''' </summary>
    Private Sub btnNbArticle_Click(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs)
        Try
            If Not e.Context Is Nothing Then
                If TypeOf e.Context Is Infragistics.Win.UltraWinGrid.UltraGridCell Then
                    Dim cellCourante As Infragistics.Win.UltraWinGrid.UltraGridCell = DirectCast(e.Context, Infragistics.Win.UltraWinGrid.UltraGridCell)
                    ' Here underscores become "0" rather than being removed, and the text is
                    ' converted implicitly to Integer.
                    Dim Value As Integer = cellCourante.Text.Replace("_", "0")

                    ' The "plus" key increments without an upper check. Any other key decrements,
                    ' and at 0 the method returns without change, so the count never goes below
                    ' zero.
                    If e.Button.Key = "plus" Then
                        Value += 1
                    Else
                        If Value = 0 Then
                            Exit Sub
                        Else
                            Value -= 1
                        End If
                    End If
                    cellCourante.Value = Value
                    ' The CellChange handler is called directly so the row amount, total, event
                    ' and label are refreshed for the new value.
                    Me.grdArticle_CellChange(cellCourante, New Infragistics.Win.UltraWinGrid.CellEventArgs(cellCourante))
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Fermer()
    End Sub

    ''' <summary>
    ''' Escape is marked handled so the grid does not process it further, then the drop-down is
    ''' hidden like with OK.
    ''' </summary>
    Private Sub grdArticle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdArticle.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                Fermer()
        End Select
    End Sub

#Region "Méthodes privées"

    ''' <summary>
    ''' The total is formatted by AmountToDecimal and followed by the environment's currency symbol.
    ''' </summary>
    Private Sub AfficheMontantVente()
        Me.lblMontantVente.Text = Convert.AmountToDecimal(_Montant) + " " + Environnement.Environnement.GetCurrencySymbol()
    End Sub


    Private Sub Fermer()
        ' DirectCast throws if the parent is not a DropDownForm. The form is hidden, not disposed,
        ' so the grid and total survive until the next display.
        Dim form As Infragistics.Win.DropDownManager.DropDownForm = DirectCast(Me.Parent, Infragistics.Win.DropDownManager.DropDownForm)
        form.Hide()
    End Sub

#End Region

#Region "Méthodes publiques"

#Region "Grille Article"

    ''' <summary>
    ''' With no dtReprise, all articles are loaded fresh with quantity 0 and a null Id. Otherwise
    ''' the supplied table is shown as is, and it must carry the same column keys, because
    ''' ModifGridArticle addresses columns by name.
    ''' </summary>
    Private Sub SelectListeArticle(ByVal dtReprise As DataTable)
        Dim dataset As DataSet
        Dim strQuery As String

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        Me.grdArticle.BeginUpdate()

        If dtReprise Is Nothing Then

            strQuery = "  SELECT Article_Code, Article_Nom, 0::integer as Nb_Article, "
            strQuery &= "   Article_Prix_Revient, Article_Id, "
            strQuery &= "   'x' AS TS_Multiplication, "
            ' The stored price is divided by 100 as a float, so a stored 250 shows as 2.5.
            strQuery &= "   (FLOAT4(Article_Prix_Vente)/100) as Article_Prix_Vente,"
            strQuery &= "   '= ' || To_Char(0, '9990D99') As TS_Montant, "
            strQuery &= "   Null::integer as Id, "
            strQuery &= "   TSC_Tva.Tva_Taux "
            strQuery &= " FROM ART_Article "
            ' LEFT JOIN keeps articles that have no VAT row; their Tva_Taux is then null.
            strQuery &= vbTab + "LEFT JOIN TSC_Tva ON ART_Article.Tva_Id = TSC_Tva.Tva_Id"

            strQuery &= " ORDER BY ART_Article.Article_Code "
            If Not Me.grdArticle.RempliGrid(strQuery, True, False, False, False) Then
                System.Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
                Exit Sub
            End If
        Else
            dataset = New DataSet
            ' A DataTable can belong to only one DataSet, so a table already attached elsewhere
            ' makes Add throw.
            dataset.Tables.Add(dtReprise)
            If Not Me.grdArticle.RempliGrid(dataset, True, False, False, False) Then
                System.Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

                Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
                Exit Sub
            End If
        End If

        ' Column setup runs after binding because it looks up columns by key.
        ModifGridArticle()
        Me.grdArticle.EndUpdate()
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)

    End Sub

    Private Sub ModifGridArticle()
        Dim ugb As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim i As Integer = 0
        Dim btnModifQte As Infragistics.Win.UltraWinEditors.EditorButton
        Dim numericUpDown As Infragistics.Win.UltraWinEditors.UltraNumericEditor

        ugb = Me.grdArticle.Bands(0)

        For i = 0 To ugb.Columns.Count - 1
            ' Every column, hidden ones included, gets a caption from rmLibelle.
            ugb.Columns(i).Header.Caption = CStr(rmLibelle.GetObject("TS_EncaissArticleAVendre." + ugb.Columns(i).Key))
        Next i

        ugb.Columns("Article_Code").Hidden = True
        ugb.Columns("Article_Id").Hidden = True
        ugb.Columns("Article_Prix_Revient").Hidden = True
        ugb.Columns("Id").Hidden = True
        ugb.Columns("Tva_Taux").Hidden = True

        ugb.Columns("Nb_Article").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        ugb.Columns("Article_Prix_Vente").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        ugb.Columns("Article_Prix_Revient").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        ugb.Columns("Tva_Taux").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        ' Article_Prix_Vente is set NoEdit here, but the AllowEdit assignment made later in this
        ' method is the one that stays, so the price is editable.
        ugb.Columns("Article_Code").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        ugb.Columns("Article_Nom").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        ugb.Columns("Article_Prix_Vente").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        ugb.Columns("Tva_Taux").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

        ugb.Columns("Article_Code").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
        ugb.Columns("Article_Nom").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
        ugb.Columns("Nb_Article").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
        ugb.Columns("Article_Prix_Vente").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
        ugb.Columns("Article_Prix_Revient").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
        ugb.Columns("Tva_Taux").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled

        ' Quantity is an integer of at most three digits, capped at 999 by MaxValue and shown in
        ' green as editable.
        ugb.Columns("Nb_Article").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Integer
        ugb.Columns("Nb_Article").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
        ugb.Columns("Nb_Article").CellAppearance.BackColor = Color.LightGreen
        ugb.Columns("Nb_Article").MaskInput = "nnn"
        ugb.Columns("Nb_Article").MaxValue = 999
        ugb.Columns("Nb_Article").PromptChar = " "c

        ' Price is editable through a mask of four integer and two decimal digits, capped at
        ' 9999.99, so each row's price can be overridden before amounts are computed.
        ugb.Columns("Article_Prix_Vente").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.MaskedEdit
        ugb.Columns("Article_Prix_Vente").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
        ugb.Columns("Article_Prix_Vente").CellAppearance.BackColor = Color.LightGreen
        ugb.Columns("Article_Prix_Vente").MaskInput = "nnnn.nn"
        ugb.Columns("Article_Prix_Vente").MaxValue = 9999.99
        ugb.Columns("Article_Prix_Vente").PromptChar = " "c

        ugb.Columns("Article_Nom").Width = 95
        ugb.Columns("Nb_Article").Width = 80
        ugb.Columns("TS_Multiplication").Width = 15
        ugb.Columns("Article_Prix_Vente").Width = 60
        ugb.Columns("TS_Montant").Width = 60

        Me.grdArticle.ModeEdit = ModeEdit.Edition

        Me.grdArticle.Appearance.BackColor = Color.White
        Me.grdArticle.Selected.Rows.Clear()
        Me.grdArticle.ActiveRow = Nothing

        ugb.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False

        ugb.Override.RowSpacingAfter = 2
        ugb.Override.RowSpacingBefore = 1

        grdArticle.RowAppearance.BorderColor = Color.DarkGray
        grdArticle.RowAlternateAppearance.BorderColor = Color.DarkGray
        ugb.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid


        ' One numeric editor serves as EditorControl for every quantity cell, giving each cell the
        ' same minus and plus buttons. Each call to this method creates a new editor with its own
        ' handler.
        numericUpDown = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        btnModifQte = New Infragistics.Win.UltraWinEditors.EditorButton("plus")
        Dim btnModifQteMoins As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("moins")

        AddHandler numericUpDown.EditorButtonClick, AddressOf btnNbArticle_Click

        btnModifQte.Text = "+"
        btnModifQteMoins.Text = "-"
        btnModifQteMoins.Width = 18
        btnModifQte.Width = btnModifQteMoins.Width
        btnModifQte.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        btnModifQteMoins.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        btnModifQte.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
        btnModifQte.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
        btnModifQteMoins.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
        btnModifQteMoins.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle

        ' Minus is added before plus, so it appears to the left of plus.
        numericUpDown.ButtonsRight.Add(btnModifQteMoins)
        numericUpDown.ButtonsRight.Add(btnModifQte)

        ugb.Columns("Nb_Article").EditorControl = numericUpDown
        ugb.Columns("Nb_Article").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        Me.grdArticle.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        Me.grdArticle.UpdateData()
    End Sub

#End Region

    ''' <summary>
    ''' Sets _Montant before loading so the label matches the restored rows before any edit. The
    ''' first cell change then recomputes the total from the grid.
    ''' </summary>
    Public Sub Init(ByVal dtReprise As System.Data.DataTable, ByVal iMontantReprise As Integer)
        _Montant = iMontantReprise
        SelectListeArticle(dtReprise)
        AfficheMontantVente()
    End Sub

#End Region

End Class
