' A dialog that edits a TS_BoutonCafet given to the constructor and writes every change straight
' onto that button, so the button itself serves as the preview. The constructor copies the
' button's colours, font size, shortcut, text and image into the editors. On Load, the articles
' available for the register in Caisse_Id are queried and bound to cboArticle. Picking an article
' copies its stored presentation into the editors, and each editor's change handler pushes the
' value back to the button and raises ModifArticle. Caisse_Id must be set before the form loads,
' because both queries filter on it.
Imports VELRELIA.Global
Imports VELRELIA.Ressources

Public Class TS_BoutonCafetConfig

#Region "Déclarations"

    ''' <summary>
    ''' Target of every handler; changes land on it at once, not on confirmation, so closing with
    ''' Escape keeps whatever was already applied.
    ''' </summary>
    Private _BoutonCafet As TS_BoutonCafet = Nothing
    ''' <summary>
    ''' Supplies the localized column captions set in ModifComboArticle.
    ''' </summary>
    Private rmLibelle As Resources.ResourceManager = New Resources. _
         ResourceManager("VELRELIA.Ressources.Libelle_ControlsLook", GetType(Ressources.Ressources).Assembly)

    ''' <summary>
    ''' Small height is used while no article is selected and grpPresentation is hidden; large
    ''' height shows the presentation group.
    ''' </summary>
    Const HEIGHT_SMALL As Integer = 285
    Const HEIGHT_LARGE As Integer = 495

#End Region

#Region "Propriétés"

    ''' <summary>
    ''' Used in both SQL filters; left at -1, the queries filter on register -1.
    ''' </summary>
    Private _Caisse_Id As Integer = -1
    Public Property Caisse_Id() As Integer
        Get
            Return _Caisse_Id
        End Get
        Set(ByVal Value As Integer)
            _Caisse_Id = Value
        End Set
    End Property

    ''' <summary>
    ''' Set by the editor handlers, which also run when the constructor or an article selection
    ''' fills the editors, so it can become True without manual editing.
    ''' </summary>
    Private _ModifArticle As Boolean = False
    Public ReadOnly Property ModifArticle() As Boolean
        Get
            Return _ModifArticle
        End Get
    End Property

#End Region

#Region "Constructeur"

    Public Sub New(ByVal BoutonCafet As TS_BoutonCafet)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        _BoutonCafet = BoutonCafet
        cboBackColor.Value = _BoutonCafet.BackColor
        cboForeColor.Value = _BoutonCafet.ForeColor
        ' Font sizes of 6 or less are shown as 7: a size of 5 gives 7, a size of 10 stays 10. The
        ' same floor is applied when an article is chosen.
        spnSize.Value = IIf(_BoutonCafet.FontSize > 6, _BoutonCafet.FontSize, 7)
        txtRaccourci.Text = _BoutonCafet.ShortCut.Text
        txtLibelle.Text = _BoutonCafet.Text
        txtIcon.Text = _BoutonCafet.ImageFile

    End Sub

#End Region

#Region "Evènements"

    ''' <summary>
    ''' Runs after the constructor, so _BoutonCafet.Article_Id is available to exclude and preselect
    ''' in the article query.
    ''' </summary>
    Private Sub TS_BoutonCafetConfig_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SelectListeArticles()
    End Sub

    Private Sub TS_BoutonCafetConfig_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                Close()
        End Select
    End Sub

#End Region

#Region "Contrôleur(s)"

#Region "Liste des articles"

    '******************************************************************************
    '** Evenement lors du changement d'article
    '******************************************************************************
    Private Sub cboArticle_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboArticle.ValueChanged
        ' ActiveRow is Nothing when the combo is cleared, as SelectListeArticles does for an id
        ' with no matching row; the form then shrinks and hides the presentation.
        If Not cboArticle.ActiveRow Is Nothing Then
            cboBackColor.Value = _
                cboArticle.ActiveRow.Cells("Article_Back_Color").Value
            cboForeColor.Value = _
                cboArticle.ActiveRow.Cells("Article_Fore_Color").Value
            spnSize.Value = _
                IIf(cboArticle.ActiveRow.Cells("Article_Font_Size").Value > 6, _
                    cboArticle.ActiveRow.Cells("Article_Font_Size").Value, 7)
            txtLibelle.Text = cboArticle.ActiveRow.Cells("Article_Lib").Value
            txtIcon.Text = cboArticle.ActiveRow.Cells("Article_Icon").Value
            ' Article_Clavier holds a character code; DBNull means no shortcut, otherwise Chr
            ' turns 65 into "A".
            If IsDBNull(cboArticle.ActiveRow.Cells("Article_Clavier").Value) Then
                txtRaccourci.Text = ""
            Else
                txtRaccourci.Text = Chr(cboArticle.ActiveRow.Cells("Article_Clavier").Value)
            End If
            ' Image and article id are written to the button directly here; the other fields reach
            ' it through the editors' change handlers.
            _BoutonCafet.ImageFile = txtIcon.Text

            _BoutonCafet.Article_Id = CInt(cboArticle.ActiveRow.Cells("Article_Id").Value)

            grpPresentation.Visible = True
            Me.Height = HEIGHT_LARGE
        Else
            Me.Height = HEIGHT_SMALL
            grpPresentation.Visible = False
        End If
    End Sub

#End Region

#Region "Prévisualisation du bouton"

    ''' <summary>
    ''' A value the button rejects, such as a null colour from an article row, is swallowed and
    ''' leaves the flag unchanged.
    ''' </summary>
    Private Sub cboBackColor_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBackColor.ValueChanged
        Try
            _BoutonCafet.BackColor = cboBackColor.Value
            _ModifArticle = True
        Catch
        End Try
    End Sub

    Private Sub cboForeColor_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboForeColor.ValueChanged
        Try
            _BoutonCafet.ForeColor = cboForeColor.Value
            _ModifArticle = True
        Catch
        End Try
    End Sub

    Private Sub spnSize_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles spnSize.ValueChanged
        Try
            ' Skips the write while no button is assigned.
            If Not _BoutonCafet Is Nothing Then
                _BoutonCafet.FontSize = spnSize.Value
                _ModifArticle = True
            End If
        Catch
        End Try
    End Sub

    Private Sub txtLibelle_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLibelle.ValueChanged
        _BoutonCafet.Text = txtLibelle.Text
        _ModifArticle = True
    End Sub

    ''' <summary>
    ''' The editor button removes the shortcut: it hides the button's shortcut label and drops any
    ''' pending error.
    ''' </summary>
    Private Sub txtRaccourci_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtRaccourci.EditorButtonClick
        _BoutonCafet.ShortCut.Visible = False
        txtRaccourci.Text = ""
        Me.ErrorProvider.Clear()
    End Sub

    Private Sub txtIcon_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtIcon.EditorButtonClick
        Dim ofdReport As New OpenFileDialog

        ' The first filter limits the list to BMP, JPG and ICO images; the second allows any file.
        ofdReport.Filter = "Fichiers Images (*.jpg;*.bmp;*.ico)|*.BMP;*.JPG;*.ICO|Tous les fichiers (*.*)|*.*"
        ofdReport.Multiselect = False
        ofdReport.CheckFileExists = True
        ofdReport.CheckPathExists = True

        If ofdReport.ShowDialog() = DialogResult.OK Then
            _BoutonCafet.ImageFile = ofdReport.FileName
            txtIcon.Text = ofdReport.FileName
            _ModifArticle = True
        End If
    End Sub

    ''' <summary>
    ''' Each key pressed in the shortcut box is checked against the register: pressing "b" looks up
    ''' code 98. A used key shows an error and clears the shortcut; a free key becomes the whole
    ''' text and the button's key code.
    ''' </summary>
    Private Sub txtRaccourci_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRaccourci.KeyPress
        If IsKeyUsed(Asc(e.KeyChar)) Then
            Me.ErrorProvider.SetError(txtRaccourci, _
                "Ce raccourci est déjà utilisé (" & e.KeyChar & ")")
            _BoutonCafet.ShortCut.Visible = False
            txtRaccourci.Text = ""
            e.Handled = False
        Else
            Me.ErrorProvider.Clear()
            txtRaccourci.Text = e.KeyChar
            _BoutonCafet.ShortCut.Visible = True
            _BoutonCafet.ShortCut.KeyCode = Asc(e.KeyChar)
        End If
    End Sub

    ''' <summary>
    ''' Any text change, including those made by KeyPress and article selection, lands here; Asc
    ''' takes only the first character.
    ''' </summary>
    Private Sub txtRaccourci_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRaccourci.ValueChanged
        Try
            If txtRaccourci.Text.Trim = "" Then
                _BoutonCafet.ShortCut.Visible = False
            Else
                _BoutonCafet.ShortCut.Visible = True
                _BoutonCafet.ShortCut.KeyCode = Asc(txtRaccourci.Text)
            End If
            _ModifArticle = True
        Catch
        End Try
    End Sub

#End Region

#End Region

#Region "Procédure(s) / Fonction(s)"

    ''' <summary>
    ''' Returns True when any article on any screen of this register already uses the code. On a
    ''' query error it shows the message and returns the default False.
    ''' </summary>
    Private Function IsKeyUsed(ByVal KeyCode As Integer) As Boolean
        Dim Ds As DataSet = New DataSet
        Dim rq As String = ""

        rq = "SELECT Article_Clavier"
        rq += " FROM CFT_Article"
        rq += "	INNER JOIN CFT_ArticleEcran ON CFT_Article.Article_Id = CFT_ArticleEcran.Article_Id"
        rq += "	INNER JOIN CFT_Ecran ON CFT_ArticleEcran.Ecran_Id = CFT_Ecran.Ecran_Id"
        rq += " WHERE CFT_Ecran.Caisse_Id = " + _Caisse_Id.ToString()
        rq += " AND CFT_Article.Article_Clavier = " + KeyCode.ToString()

        If Not Variables.BDD.ExecuteSelect(rq, "Bouton", Ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, _
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Return (Ds.Tables(0).Rows.Count > 0)
        End If
    End Function

    ''' <summary>
    ''' Lists articles not placed on any screen of this register, apart from the button's own
    ''' article, which stays selectable. For example, article 12 on a screen of register 3 is
    ''' excluded unless the button's Article_Id is 12.
    ''' </summary>
    Private Sub SelectListeArticles()

        Dim Ds As DataSet = New DataSet

        Dim rq As String = "SELECT Article_Id, Famille_Id, Article_Nom, Article_Lib, Article_Code, "
        ' Values are stored in hundredths: 1250 becomes "12.50", with D giving the locale's
        ' decimal separator.
        rq += "	To_Char(Float8(Article_Nb_Points) / 100, '9990D99') As Article_Nb_Points,"
        rq += "	To_Char(Float8(Article_Prix_Revient) / 100, '9990D99') As Article_Prix_Revient, "
        rq += "	Article_Note, Article_Clavier, Article_Back_Color,"
        rq += "	Article_Fore_Color, Article_Font_Size, Article_Icon, "
        rq += "	Article_Detache, Tva_Id"
        rq += " FROM CFT_Article"
        rq += " WHERE CFT_Article.Article_Id"
        rq += "	Not In (SELECT Article_Id "
        rq += "	FROM CFT_ArticleEcran "
        rq += "		INNER JOIN CFT_Ecran ON CFT_ArticleEcran.Ecran_Id = CFT_Ecran.Ecran_Id"
        rq &= "	WHERE Article_Id <> " & _BoutonCafet.Article_Id
        rq &= "		AND CFT_Ecran.Caisse_Id = " & _Caisse_Id & ")"

        If Not Variables.BDD.ExecuteSelect(rq, "Article", Ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, _
                              Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        cboArticle.DataSource = Ds
        cboArticle.DisplayMember = "Article_Lib"
        cboArticle.ValueMember = "Article_Id"

        ' Preselects the button's current article, which fires cboArticle_ValueChanged when a row
        ' matches.
        cboArticle.Value = _BoutonCafet.Article_Id

        ' When the id matches no row, the combo shows the id itself as its text, so the two
        ' strings are equal; the selection is then cleared and the form shrinks.
        If cboArticle.Value.ToString() = cboArticle.Text Then
            cboArticle.Value = Nothing
            Me.Height = HEIGHT_SMALL
        Else
            Me.Height = HEIGHT_LARGE
        End If


        ' Runs after binding, because the band's columns exist only once DataSource is set.
        ModifComboArticle()
    End Sub

    Private Sub ModifComboArticle()
        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = _
            cboArticle.DisplayLayout.Bands(0)

        band.Columns.Item("Article_Lib").Header.Caption = _
            rmLibelle.GetString("TS_BoutonCafetConfig.article_lib")
        band.Columns.Item("Article_Detache").Header.Caption = _
            rmLibelle.GetString("TS_BoutonCafetConfig.article_detache")
        band.Columns.Item("Article_Code").Header.Caption = _
            rmLibelle.GetString("TS_BoutonCafetConfig.article_code")
        band.Columns.Item("Article_Nb_Points").Header.Caption = _
            rmLibelle.GetString("TS_BoutonCafetConfig.article_nb_points")

        band.Columns.Item("Article_Id").Hidden = True
        band.Columns.Item("Famille_Id").Hidden = True
        band.Columns.Item("Tva_Id").Hidden = True
        band.Columns.Item("Article_Nom").Hidden = True
        band.Columns.Item("Article_Note").Hidden = True
        band.Columns.Item("Article_Clavier").Hidden = True
        band.Columns.Item("Article_Fore_Color").Hidden = True
        band.Columns.Item("Article_Back_Color").Hidden = True
        band.Columns.Item("Article_Font_Size").Hidden = True
        band.Columns.Item("Article_Icon").Hidden = True
        band.Columns.Item("Article_Prix_Revient").Hidden = True
    End Sub

    ''' <summary>
    ''' Hides the base ShowDialog so the form opens 80 pixels right of and 150 pixels above the
    ''' mouse pointer, then returns the DialogResult set while it was open.
    ''' </summary>
    Public Shadows Function ShowDialog() As System.Windows.Forms.DialogResult
        Me.Location = Control.MousePosition + New System.Drawing.Size(80, -150)
        MyBase.ShowDialog()
        Return Me.DialogResult
    End Function

#End Region

End Class
