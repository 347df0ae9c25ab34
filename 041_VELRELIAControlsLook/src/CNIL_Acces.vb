' Builds a button-style user control for an article: text, colours, font size and image are read
' from and written to the inner cmdBouton's Appearance, and its mouse, drag and click events are
' raised again with the control as sender. Article_Id, ArticleInfo and Index hold runtime-only
' data that is hidden from the designer and never serialized. A Raccourci object holds a shortcut
' character; each change raises PropertyChanged, which invalidates cmdBouton so its Paint handler
' redraws the character. ArticleEventArgs carries article data and can load part of it from the
' CFT_Article table by id. Clear puts every piece of state back to the same defaults the designer
' attributes advertise.
Imports VELRELIA.Global.Variables
Imports VELRELIA.Conversion
Imports System.Runtime.InteropServices
Imports Infragistics.Win

Partial Public Class TS_BoutonCafet

    Public Event Changed As EventHandler
    Public Event ContextMenuClick As EventHandler

    Public Sub New()
        InitializeComponent()
        ' The control takes exactly the inner button's size, and the Resize handler below
        ' reapplies this each time, so the outer size always follows cmdBouton.
        Me.Size = Me.cmdBouton.Size
    End Sub

    '    PROPERTY -> Article_Id


    Protected _Article_Id As Int32 = -1
    ''' <summary>
    ''' Hidden from the property grid and skipped by designer serialization, so a value is only set
    ''' at runtime; -1 is the "no article" value that Clear also restores.
    ''' </summary>
    <ComponentModel.Browsable(False)> _
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Article_Id() As Int32
        Get
            Return Me._Article_Id
        End Get
        Set(ByVal value As Int32)
            Me._Article_Id = value
        End Set
    End Property


    '    PROPERTY -> ArticleInfo


    Private _ArticleInfo As ArticleEventArgs
    <ComponentModel.Browsable(False)> _
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property ArticleInfo() As ArticleEventArgs
        Get
            Return Me._ArticleInfo
        End Get
        Set(ByVal value As ArticleEventArgs)
            Me._ArticleInfo = value
        End Set
    End Property

    '    PROPERTY -> BackColor


    <ComponentModel.DefaultValue(GetType(Color), "White")> _
    Public Overrides Property BackColor() As Color
        Get
            Return Me.cmdBouton.Appearance.BackColor
        End Get
        Set(ByVal value As Color)
            Me.cmdBouton.Appearance.BackColor = value
        End Set
    End Property
    ''' <summary>
    ''' Stored as "r;g;b" text so that Clear can split it into three components for Color.FromArgb;
    ''' keep it in step with the White DefaultValue above.
    ''' </summary>
    Private Const DEFAULT_BACK_COLOR As String = "255;255;255"

    '    PROPERTY -> FontSize


    <ComponentModel.DefaultValue(GetType(Single), "8")> _
    Public Property FontSize() As Single
        Get
            Return Me.cmdBouton.Appearance.FontData.SizeInPoints
        End Get
        Set(ByVal value As Single)
            Me.cmdBouton.Appearance.FontData.SizeInPoints = value
        End Set
    End Property
    ''' <summary>
    ''' Clear applies this value; it must match the "8" DefaultValue so the designer treats a
    ''' cleared button as unchanged.
    ''' </summary>
    Private Const DEFAULT_FONT_SIZE As Int32 = 8

    '    PROPERTY -> ForeColor


    <ComponentModel.DefaultValue(GetType(Color), "Black")> _
    Public Overrides Property ForeColor() As Color
        Get
            Return Me.cmdBouton.Appearance.ForeColor
        End Get
        Set(ByVal value As Color)
            Me.cmdBouton.Appearance.ForeColor = value
        End Set
    End Property
    Private Const DEFAULT_FORE_COLOR As String = "0;0;0"


    '    PROPERTY -> ImageFile


    Private _ImageFile As String = ""
    Public Property ImageFile() As String
        Get
            Return Me._ImageFile
        End Get
        Set(ByVal value As String)
            Try
                ' The file must exist and have a .ICO, .JPG or .BMP extension, checked without
                ' regard to case. Anything else, including an existing "logo.png", falls through
                ' to the reset below, which empties both the stored path and the image.
                If System.IO.File.Exists(value) Then
                    ' The path is stored before the extension is checked, so an unsupported type
                    ' is briefly stored here and then wiped by the reset.
                    Me._ImageFile = value
                    If System.IO.Path.GetExtension(value).ToUpper = ".ICO" Then
                        Dim ico As New Icon(value)
                        ' Icons are converted to a bitmap before being handed to the button's
                        ' Appearance.
                        cmdBouton.Appearance.Image = ico.ToBitmap
                        Exit Property
                    ElseIf System.IO.Path.GetExtension(value).ToUpper = ".JPG" OrElse System.IO.Path.GetExtension(value).ToUpper = ".BMP" Then
                        Dim bmp As New Bitmap(value)
                        cmdBouton.Appearance.Image = bmp
                        Exit Property
                    End If
                End If
            Catch
                ' A file that cannot be loaded only clears the image here; the lines after the Try
                ' then reset the path as well.
                cmdBouton.Appearance.Image = Nothing
            End Try
            Me._ImageFile = ""
            cmdBouton.Appearance.Image = Nothing
        End Set
    End Property

    '    PROPERTY -> Index


    Private _Index As Int32 = -1
    <ComponentModel.Browsable(False)> _
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Index() As Int32
        Get
            Return Me._Index
        End Get
        Set(ByVal value As Int32)
            Me._Index = value
        End Set
    End Property


    '    PROPERTY -> ShortCut


    Private WithEvents _Raccourci As New Raccourci
    ''' <summary>
    ''' Content serialization makes the designer write out the Raccourci's own properties instead of
    ''' replacing the whole object.
    ''' </summary>
    <ComponentModel.Description("Donne les informations sur le raccourci clavier du bouton") _
     , ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Content)> _
     Public Property ShortCut() As Raccourci
        Get
            Return Me._Raccourci
        End Get
        Set(ByVal value As Raccourci)
            Me._Raccourci = value
        End Set
    End Property
    ''' <summary>
    ''' Any shortcut change forces cmdBouton to repaint, which is how cmdBouton_Paint shows or hides
    ''' the character.
    ''' </summary>
    Private Sub _Raccourci_PropertyChanged() Handles _Raccourci.PropertyChanged
        Me.cmdBouton.Invalidate()
    End Sub

    '    PROPERTY -> Text


    <ComponentModel.Description("Texte du bouton")> _
    Public Overrides Property Text() As String
        Get
            Return Me.cmdBouton.Text
        End Get
        Set(ByVal value As String)
            Me.cmdBouton.Text = value
        End Set
    End Property


    '    EVENT -> MouseUp


    Public Shadows Event MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
    ''' <summary>
    ''' The Shadows events are raised with Me as sender, so handlers receive this control and not
    ''' the inner button, even though the event comes from cmdBouton.
    ''' </summary>
    Private Sub TS_BoutonCafet_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdBouton.MouseUp
        RaiseEvent MouseUp(Me, e)
    End Sub


    '    EVENT -> MouseDown


    Public Shadows Event MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
    Private Sub TS_BoutonCafet_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdBouton.MouseDown
        RaiseEvent MouseDown(Me, e)
    End Sub


    '    EVENT -> MouseMove


    Public Shadows Event MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
    Private Sub TS_BoutonCafet_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdBouton.MouseMove
        RaiseEvent MouseMove(Me, e)
    End Sub


    '    EVENT -> DragDrop


    Public Shadows Event DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
    Private Sub TS_BoutonCafet_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles cmdBouton.DragDrop
        RaiseEvent DragDrop(Me, e)
    End Sub


    '    EVENT -> DragOver


    Public Shadows Event DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
    Private Sub TS_BoutonCafet_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles cmdBouton.DragOver
        ' Selecting the button during a drag moves focus onto the target as the cursor passes over
        ' it, before the event is passed on.
        Me.cmdBouton.Select()
        RaiseEvent DragOver(Me, e)
    End Sub


    '    EVENT -> Click


    Public Shadows Event Click As EventHandler
    Private Sub cmdBouton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdBouton.Click
        RaiseEvent Click(Me, e)
    End Sub


    '    EVENT -> ContextMenuClick


    Private Sub ctxMenu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ctxMenu.Click
        ' The menu is detached from the button and hidden before the event is raised, so the
        ' handler runs with no menu left open.
        Me.cmdBouton.ContextMenuStrip = Nothing
        Me.ctxMenu.Hide()
        RaiseEvent ContextMenuClick(Me, e)
    End Sub


    '    EVENT -> Paint


    Private Sub cmdBouton_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles cmdBouton.Paint
        ' The shortcut text is drawn on top of the button's normal painting, in the bottom-left
        ' corner. With a 60-pixel button and a measured text height of 13, y = 60 - 13 - 1 = 46,
        ' with the text starting 1 pixel from the left edge.
        If _Raccourci.Visible Then
            Dim strPrint As String = _Raccourci.Text
            ' The font and brush are created for each paint and disposed right after drawing.
            Dim police As New System.Drawing.Font("Verdana", 8, FontStyle.Bold)
            Dim brush As New SolidBrush(_Raccourci.ForeColor)
            Dim y As Single = Me.cmdBouton.Height - e.Graphics.MeasureString(strPrint, police, 0).Height - 1
            e.Graphics.DrawString(strPrint, police, brush, 1, y)
            brush.Dispose()
            police.Dispose()
        End If
    End Sub


    '    EVENT -> Resize


    Private Sub TS_BoutonCafet_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Size = Me.cmdBouton.Size
    End Sub


    '    METHOD -> Clear


    Public Overridable Sub Clear()
        ' Hides the shortcut first. The KeyCode of -1 on the next line goes through the same hide
        ' path, so the text ends up empty and the key code ends up -1.
        Me._Raccourci.Visible = False
        Me._Raccourci.KeyCode = -1

        Me._Article_Id = -1

        Me._ArticleInfo = Nothing

        ' Writes the field directly instead of going through ImageFile, so no file check runs; the
        ' image is removed separately at the end.
        Me._ImageFile = ""

        Me.cmdBouton.Text = ""
        ' Each split part is a string that is converted to an integer for FromArgb, so "0;0;0"
        ' gives black and "255;255;255" on the next line gives white.
        Me.cmdBouton.Appearance.ForeColor = Color.FromArgb(DEFAULT_FORE_COLOR.Split(";")(0), DEFAULT_FORE_COLOR.Split(";")(1), DEFAULT_FORE_COLOR.Split(";")(2))
        Me.cmdBouton.Appearance.BackColor = Color.FromArgb(DEFAULT_BACK_COLOR.Split(";")(0), DEFAULT_BACK_COLOR.Split(";")(1), DEFAULT_BACK_COLOR.Split(";")(2))
        Me.cmdBouton.Appearance.FontData.SizeInPoints = DEFAULT_FONT_SIZE
        Me.cmdBouton.Appearance.Image = Nothing
    End Sub


    '    METHOD -> ShowContextMenu


    Public Sub ShowContextMenu()
        ' Opens the context menu at the current screen position of the mouse, not at a point
        ' relative to the button.
        Me.ctxMenu.Show(Control.MousePosition)
    End Sub

End Class

''' <summary>
''' Shortcut state shown by the button. Each setter that changes what is drawn raises
''' PropertyChanged so the owning button repaints.
''' </summary>
<ComponentModel.TypeConverter(GetType(RaccourciConverter))> _
Public Class Raccourci
    Public Event PropertyChanged()

    Private _Text As String = ""
    ''' <summary>
    ''' Read-only and set only as a side effect of KeyCode and Visible, so the text and the code
    ''' always change together.
    ''' </summary>
    <ComponentModel.Browsable(False)> _
    <ComponentModel.RefreshProperties(ComponentModel.RefreshProperties.Repaint)> _
    <ComponentModel.NotifyParentProperty(True)> _
    Public ReadOnly Property Text() As String
        Get
            Return Me._Text
        End Get
    End Property

    Private _ForeColor As Color = System.Drawing.Color.Red
    <ComponentModel.RefreshProperties(ComponentModel.RefreshProperties.Repaint)> _
    <ComponentModel.NotifyParentProperty(True)> _
    Public Property ForeColor() As Color
        Get
            Return Me._ForeColor
        End Get
        Set(ByVal value As Color)
            Me._ForeColor = value
            RaiseEvent PropertyChanged()
        End Set
    End Property

    Private _KeyCode As Int32 = -1
    <ComponentModel.Browsable(False)> _
    <ComponentModel.RefreshProperties(ComponentModel.RefreshProperties.Repaint)> _
    <ComponentModel.NotifyParentProperty(True)> _
    Public Property KeyCode() As Int32
        Get
            Return Me._KeyCode
        End Get
        Set(ByVal value As Int32)
            ' Setting -1 hides the shortcut through Visible, which also clears the text and the
            ' code. Any other value stores the code and its character, so 65 gives "A". It does
            ' not make the shortcut visible; Visible must be set to True separately.
            If value = -1 Then
                Me.Visible = False
            Else
                Me._KeyCode = value
                Me._Text = Chr(value)
                RaiseEvent PropertyChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Inverse of the KeyCode setter: returns the character code from Asc, so "A" gives 65, and
    ''' gives -1 when the character compares equal to an empty string.
    ''' </summary>
    Function GetKeyCode(ByVal KeyChar As Char) As Int32
        If KeyChar = "" Then
            Return -1
        End If
        Return Asc(KeyChar)
    End Function

    Private _Visible As Boolean = False
    <ComponentModel.DefaultValue(False)> _
    <ComponentModel.RefreshProperties(ComponentModel.RefreshProperties.Repaint)> _
    <ComponentModel.NotifyParentProperty(True)> _
    Public Property Visible() As Boolean
        Get
            Return Me._Visible
        End Get
        Set(ByVal value As Boolean)
            Me._Visible = value
            ' Turning visibility on keeps the current code and text. Turning it off resets them to
            ' -1 and "", so a hidden shortcut never keeps a stale character.
            Me._KeyCode = IIf(value = True, Me._KeyCode, -1)
            Me._Text = IIf(value = True, Me._Text, "")
            RaiseEvent PropertyChanged()
        End Set
    End Property

End Class

''' <summary>
''' Data holder for one article; the parameterless constructor leaves every field at its declared
''' default.
''' </summary>
Public Class ArticleEventArgs
    'Code de l'article
    Private _Article_Id As Integer = -1
    Property Article_Id() As Integer
        Get
            Return Me._Article_Id
        End Get
        Set(ByVal value As Integer)
            Me._Article_Id = value
        End Set
    End Property

    Private _Article_Mnt As Integer = 0
    Public Property Article_Mnt() As Integer
        Get
            Return Me._Article_Mnt
        End Get
        Set(ByVal value As Integer)
            Me._Article_Mnt = value
        End Set
    End Property

    Private _Libelle As String = ""
    Property Libelle() As String
        Get
            Return Me._Libelle
        End Get
        Set(ByVal value As String)
            Me._Libelle = value
        End Set
    End Property

    Private _Nom As String = ""
    Property Nom() As String
        Get
            Return Me._Nom
        End Get
        Set(ByVal value As String)
            Me._Nom = value
        End Set
    End Property

    Private _Nb_Points As Integer = 0
    Property Nb_Points() As Integer
        Get
            Return Me._Nb_Points
        End Get
        Set(ByVal value As Integer)
            Me._Nb_Points = value
        End Set
    End Property

    ' Article offert (ticket de la caisse cafétéria, 037) : compté à zéro
    Private _ArticleOffert As Boolean = False
    Property ArticleOffert() As Boolean
        Get
            Return Me._ArticleOffert
        End Get
        Set(ByVal value As Boolean)
            Me._ArticleOffert = value
        End Set
    End Property

    Private _Prix_Revient As Integer = 0
    Property Prix_Revient() As Integer
        Get
            Return Me._Prix_Revient
        End Get
        Set(ByVal value As Integer)
            Me._Prix_Revient = value
        End Set
    End Property

    Private _Detache As Boolean = False
    Property Detache() As Boolean
        Get
            Return Me._Detache
        End Get
        Set(ByVal value As Boolean)
            Me._Detache = value
        End Set
    End Property

    ' Famille de l'article (la famille parente quand l'article est dans une sous-famille),
    ' sous-famille, formule dont il fait partie et stock
    Property Famille_Id() As Integer = -1
    Property SousFamille_Id() As Integer = -1
    Property Formule_Id() As Integer = -1
    Property ArticleStock() As Integer

    Private _Plateau As Boolean = False
    Property Plateau() As Boolean
        Get
            Return Me._Plateau
        End Get
        Set(ByVal value As Boolean)
            Me._Plateau = value
        End Set
    End Property

    Property Tva_Taux() As Integer
        Get
            Return Me._Tva_Taux
        End Get
        Set(ByVal value As Integer)
            Me._Tva_Taux = value
        End Set
    End Property
    Private _Tva_Taux As Integer


    Public Sub New()

    End Sub

    ''' <summary>
    ''' Stores the id first because SelectListeArticle builds its query from it.
    ''' </summary>
    Public Sub New(ByVal Article_Id As Integer)
        Me._Article_Id = Article_Id
        SelectListeArticle()
    End Sub

    ''' <summary>
    ''' Fills only the cost price, id, label and name from the first matching CFT_Article row; every
    ''' other property keeps its default.
    ''' </summary>
    Sub SelectListeArticle()
        Dim rs As New DataSet
        Dim strSql As String = ""
        strSql = "SELECT *"
        strSql &= " FROM CFT_Article "
        strSql &= " WHERE Article_Id = " & Me._Article_Id
        ' When the query fails, an error box is shown and every field stays as it was, so
        ' Article_Id still holds the requested id.
        If BDD.ExecuteSelect(strSql, "Bouton", rs) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        If rs.Tables(0).Rows.Count > 0 Then
            ' Nullable text columns go through Convert.SiDbNull with CHAINEVIDE, while the cost
            ' price goes through Convert.ToInt.
            Me._Prix_Revient = Convert.ToInt(rs.Tables(0).Rows(0)("Article_Prix_Revient"))
            Me._Article_Id = rs.Tables(0).Rows(0)("Article_Id")
            Me._Libelle = Convert.SiDbNull(rs.Tables(0).Rows(0)("Article_Lib"), Convert.RetourDbNull.CHAINEVIDE)
            Me._Nom = Convert.SiDbNull(rs.Tables(0).Rows(0)("Article_Nom"), Convert.RetourDbNull.CHAINEVIDE)
        Else
            ' With no matching row, Article_Id is set back to -1, the same "no article" value used
            ' by the button, so callers can detect an unknown id.
            Me._Prix_Revient = 0
            Me._Article_Id = -1
            Me._Libelle = ""
            Me._Nom = ""
        End If
    End Sub
End Class
