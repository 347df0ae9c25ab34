' Shows a grid of 35 article buttons for one screen of one cash register and keeps it in step with
' the CFT_ArticleEcran, CFT_Article and CFT_Ecran tables through BDD. Init loads the buttons of
' the chosen screen and rebuilds a keyboard map covering every screen of the register. In edit
' mode, clicks open a configuration dialog and write the result back with UpdateBoutons.
' Ctrl-drags move an article row to another slot or screen, and context-menu deletes remove one.
' Outside edit mode, clicks and mapped keys raise CurrentButtonClick with the article data stored
' on the button during Init.
Option Explicit On

Imports System.ComponentModel
Imports VELRELIA.Global
Imports VELRELIA.Conversion

Public Class TS_BoutonCafetGroupe

#Region "Constantes"
    ''' <summary>
    ''' Number of buttons created by the constructor; every index used in SQL
    ''' (ArticleEcran_Index_Bouton) falls in 0 to NB_BOUTONS_CAFET - 1.
    ''' </summary>
    Const NB_BOUTONS_CAFET As Int32 = 35
#End Region

#Region "Membres privées"
    ''' <summary>
    ''' Maps a key character to an Int32(1) array holding the button index in slot 0 and the screen
    ''' number in slot 1; Init rebuilds it, and KeyPress and GetEcranByKey read it.
    ''' </summary>
    Protected htabKeyChar As New Hashtable
    ''' <summary>
    ''' WithEvents lets the Handles clauses below receive MouseUp, MouseMove, DragDrop, DragOver and
    ''' ContextMenuClick raised through the collection.
    ''' </summary>
    Protected WithEvents _Buttons As New ButtonsCafet
    Protected _Caisse_Id As Int32 = 1
    ''' <summary>
    ''' Zero-based screen number (Ecran_Num); Init clamps it and sets _FirstEcran and _LastEcran
    ''' from it.
    ''' </summary>
    Protected _Ecran As Int32 = 1
    ''' <summary>
    ''' One more than the highest Ecran_Num of the register, as computed by Init.
    ''' </summary>
    Protected _MaxEcran As Int32 = 1
    Protected _FirstEcran As Boolean = False
    Protected _LastEcran As Boolean = False
    Dim _Locked As Boolean = False
    Dim _ModeEdit As BoutonCafet = BoutonCafet.AllowEdit
    ''' <summary>
    ''' Drag threshold box set on MouseDown; Rectangle.Empty means no press is pending, so MouseMove
    ''' will not start a drag.
    ''' </summary>
    Protected dragBoxFromMouseDown As Rectangle
#End Region

#Region "Constructeur"
    Public Sub New()

        MyBase.New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim i As Int32
        ' Buttons get names BoutonCafet0 to BoutonCafet34 and are placed in the collection and in
        ' Controls in the same order, so collection index equals the index used in the database.
        For i = 0 To NB_BOUTONS_CAFET - 1
            Dim btn As New TS_BoutonCafet
            btn.Name = "BoutonCafet" & i.ToString
            _Buttons.Add(btn)
            MyBase.Controls.Add(_Buttons.Item(i))
        Next i

        ' MouseDown is wired here by AddHandler, unlike the other button events, which use Handles
        ' on _Buttons.
        AddHandler _Buttons.MouseDown, AddressOf _Buttons_MouseDown
    End Sub
#End Region

#Region "Propriétés publiques"
    <Description("Collection des boutons Cafet"), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Content), Category("TS")> Public ReadOnly Property Buttons() As ButtonsCafet
        Get
            Return _Buttons
        End Get
    End Property

    <Browsable(False), DefaultValue(1)> Public Property Caisse_Id() As Int32
        Get
            Return _Caisse_Id
        End Get
        Set(ByVal Value As Int32)
            _Caisse_Id = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting Ecran only stores the number; the buttons show the new screen only after Init is
    ''' called.
    ''' </summary>
    Public Property Ecran() As Int32
        Get
            Return _Ecran
        End Get
        Set(ByVal Value As Int32)
            _Ecran = Value
        End Set
    End Property

    ''' <summary>
    ''' With screens numbered from 0, this is the screen count; for example, a highest Ecran_Num of
    ''' 2 gives 3.
    ''' </summary>
    Public ReadOnly Property MaxEcran() As Int32
        Get
            Return _MaxEcran

        End Get
    End Property

    Public ReadOnly Property FirstEcran() As Boolean
        Get
            Return _FirstEcran

        End Get
    End Property

    Public ReadOnly Property LastEcran() As Boolean
        Get
            Return _LastEcran

        End Get
    End Property

    ''' <summary>
    ''' When True, MouseUp does nothing, so neither editing nor article clicks react to the mouse.
    ''' </summary>
    <Browsable(False)> Public Property Locked() As Boolean
        Get
            Return _Locked
        End Get

        Set(ByVal Value As Boolean)
            _Locked = Value
        End Set
    End Property

    <DefaultValue("BoutonCafet.AllowEdit")> Public Property ModeEdit() As BoutonCafet
        Get
            Return _ModeEdit
        End Get
        Set(ByVal Value As BoutonCafet)
            _ModeEdit = Value
        End Set
    End Property
#End Region

#Region "Procédures privées"
    ''' <summary>
    ''' Edit mode and a valid index open the dialog on a left click and the context menu on a right
    ''' click; otherwise a click raises CurrentButtonClick when the button holds article data.
    ''' </summary>
    Protected Overridable Sub _Buttons_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _Buttons.MouseUp
        ' The drag box is not reset on this early exit, so it stays as MouseDown left it.
        If _Locked Then Exit Sub
        Dim LeButon As Int32 = DirectCast(sender, TS_BoutonCafet).Index
        If _ModeEdit = BoutonCafet.AllowEdit AndAlso LeButon > -1 Then
            Select Case e.Button
                Case MouseButtons.Left
                    ' The dialog receives the button itself and the register id; after it closes,
                    ' the button is either saved or reloaded from the database.
                    Dim frm As New TS_BoutonCafetConfig(_Buttons(LeButon))
                    frm.Caisse_Id = _Caisse_Id
                    ' On OK, data is written only if the button now holds an article; on any other
                    ' result, SelectBoutons reloads the stored values over whatever the button
                    ' shows.
                    If frm.ShowDialog = DialogResult.OK Then
                        If _Buttons(LeButon).Article_Id > 0 Then
                            UpdateBoutons(LeButon)
                        End If
                    Else
                        SelectBoutons(LeButon)
                    End If
                    ' ArticleChanged is raised whatever the dialog result, as long as the dialog
                    ' reports that the article was modified.
                    If frm.ModifArticle Then RaiseEvent ArticleChanged()
                Case MouseButtons.Right
                    _Buttons(LeButon).ShowContextMenu()
            End Select
        Else
            If Not _Buttons(LeButon).ArticleInfo Is Nothing Then
                RaiseEvent CurrentButtonClick(_Buttons(LeButon).ArticleInfo)
            End If
        End If
        ' Clearing the box here means a later mouse move needs a new press before a drag can
        ' start.
        dragBoxFromMouseDown = Rectangle.Empty

    End Sub

    Protected Overridable Sub _Buttons_ContextMenuClick(ByVal Index As Integer) Handles _Buttons.ContextMenuClick
        ' Deletion happens only after the user confirms with Yes.
        If MessageBox.Show("Etes-vous sûr de vouloir supprimer les données de ce bouton ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            DeleteBoutons(Index)
        End If
    End Sub

    Private Sub TS_BoutonCafetGroupe_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The buttons are re-flowed to the new width on every resize.
        PositionBoutons()
    End Sub

    Private Sub _Boutons_ContentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _Buttons.ContentChanged

    End Sub

    ''' <summary>
    ''' Records the drag-size rectangle around the pressed point; MouseMove starts the drag once
    ''' the pointer leaves it.
    ''' </summary>
    Private Sub _Buttons_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim dragSize As Size = SystemInformation.DragSize
        ' The box is centred on the press point; for example, with a 4x4 drag size and a press at
        ' (10,20), it spans from (8,18) with size 4x4.
        dragBoxFromMouseDown = New Rectangle(New Point(e.X - (dragSize.Width \ 2), e.Y - (dragSize.Height \ 2)), dragSize)
    End Sub

    ''' <summary>
    ''' A drag starts only with the left button down, with Control as the only modifier held (an
    ''' exact comparison, so Ctrl+Shift does not match), on a button holding an article, in edit
    ''' mode.
    ''' </summary>
    Private Sub _Buttons_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _Buttons.MouseMove
        If ModifierKeys = Keys.Control AndAlso e.Button = MouseButtons.Left Then
            ' sender is Object, so Article_Id, Tag and DoDragDrop are late-bound and resolved at
            ' run time on the button.
            If sender.Article_Id > 0 AndAlso _ModeEdit = BoutonCafet.AllowEdit Then
                ' If the mouse moves outside the rectangle, start the drag.
                If (dragBoxFromMouseDown <> Rectangle.Empty _
                            And Not dragBoxFromMouseDown.Contains(e.X, e.Y)) Then

                    ' Proceed with the drag-and-drop, passing in the button.
                    sender.Tag = Me
                    ' The button carries its owning group in Tag so the drop target can read the
                    ' source screen number and reload that group afterwards.
                    sender.DoDragDrop(sender, DragDropEffects.Move)
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Moves the source button's CFT_ArticleEcran row to the target slot on this group's screen,
    ''' first deleting any row the target already holds. For example, dragging button 3 of screen 0
    ''' onto button 7 of screen 2 turns row (index 3, screen 0) into (index 7, screen 2).
    ''' </summary>
    Protected Overridable Sub _Buttons_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles _Buttons.DragDrop
        If e.Data.GetDataPresent(GetType(TS_BoutonCafet)) AndAlso e.Effect = DragDropEffects.Move Then

            If DirectCast(e.Data.GetData(GetType(TS_BoutonCafet)), TS_BoutonCafet).Article_Id > 0 Then
                'Récupération des informations du bouton source 
                Dim BtnTarget As TS_BoutonCafet = DirectCast(sender, TS_BoutonCafet)
                Dim BtnSource As TS_BoutonCafet = DirectCast(e.Data.GetData(GetType(TS_BoutonCafet)), TS_BoutonCafet)
                ' The source may belong to another group instance, so its screen number is read
                ' from the group stored in its Tag, not from _Ecran.
                Dim EcranOldId As Int32 = DirectCast(BtnSource.Tag, TS_BoutonCafetGroupe).Ecran

                ' An occupied target needs confirmation, and its row is deleted before the update;
                ' otherwise two rows would share the target slot.
                If BtnTarget.Article_Id > 0 Then
                    Dim Message As String = "Ce bouton est déjà attribué à un article." & vbCrLf
                    Message &= "Voulez-vous le remplacer ?"
                    If MessageBox.Show(Message, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                        Exit Sub
                    End If

                    ' Removes only the target's row on this group's current screen and register.
                    Dim Sql As String = " DELETE FROM CFT_ArticleEcran"
                    Sql &= " WHERE  ArticleEcran_Index_Bouton = " & BtnTarget.Index.ToString
                    Sql &= " AND Ecran_Id = "
                    Sql &= "	(SELECT Ecran_Id FROM CFT_Ecran"
                    Sql &= "		WHERE Ecran_Num = " & _Ecran
                    Sql &= "		AND Caisse_Id = " & _Caisse_Id & ")"

                    If Not BDD.ExecuteDelete(Sql) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If

                End If

                ' Shared subquery text; each use appends its own Ecran_Num condition to pick the
                ' new or the old screen.
                Dim SqlSelectIdEcran As String = "SELECT Ecran_Id FROM CFT_Ecran"
                SqlSelectIdEcran &= "	WHERE Caisse_Id = " & _Caisse_Id

                ' One UPDATE relocates the source row: index and screen change to the target's,
                ' and the row is found by the source index on the old screen.
                Dim Sql1 As String = "UPDATE CFT_ArticleEcran SET "
                Sql1 &= " ArticleEcran_Index_Bouton = " & BtnTarget.Index.ToString & ","
                Sql1 &= "	Article_Id = " & BtnSource.Article_Id & ","
                Sql1 &= "	Ecran_Id = (" & SqlSelectIdEcran
                Sql1 &= "		AND Ecran_Num = " & _Ecran & ")"
                Sql1 &= " WHERE ArticleEcran_Index_Bouton = " & BtnSource.Index.ToString
                Sql1 &= "	AND Ecran_Id = (" & SqlSelectIdEcran
                Sql1 &= "	AND Ecran_Num = " & EcranOldId & ")"

                If Not BDD.ExecuteUpdate(Sql1) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                'Initialisation des boutons.
                Init()

                'Recharge du groupe de boutons source si celui ci n'est pas à l'écran
                If _Ecran <> EcranOldId Then
                    DirectCast(BtnSource.Tag, TS_BoutonCafetGroupe).Init(_Caisse_Id, EcranOldId)

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any payload other than a button is refused; dropping a button on itself (same index, same
    ''' screen) leaves the effect as it arrived, so DragDrop, which needs Move, ignores it.
    ''' </summary>
    Private Sub _Buttons_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles _Buttons.DragOver
        If Not e.Data.GetDataPresent(GetType(TS_BoutonCafet)) Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If

        If sender.index <> DirectCast(e.Data.GetData(GetType(TS_BoutonCafet)), TS_BoutonCafet).Index OrElse DirectCast(DirectCast(e.Data.GetData(GetType(TS_BoutonCafet)), TS_BoutonCafet).Tag, TS_BoutonCafetGroupe).Ecran <> Ecran Then
            e.Effect = DragDropEffects.Move
        End If

    End Sub
#End Region

#Region "Evénements publics"
    'Evénement Click des boutons
    Public Event CurrentButtonClick(ByVal e As ArticleEventArgs)

    'Evénement créé lorsqu'un article est modifié dans la structure du recouvrement des articles.
    Public Event ArticleChanged()

#End Region

#Region "Procédures publiques"
    ''' <summary>
    ''' Lays the buttons out left to right, wrapping to a new row when the next one would pass the
    ''' control's width. For example, with width 300 and buttons 80 wide, x positions go 0, 80, 160,
    ''' then 240 + 80 = 320 &gt; 300, so the fourth button wraps to x 0 one button height lower.
    ''' </summary>
    Private Sub PositionBoutons()
        If _Buttons.Count > 0 Then
            Dim RightPos As Int32 = 0
            Dim BottomPos As Int32 = 0
            Dim iButon As Int32

            Me.SuspendLayout()
            ' Controls are cleared and re-added in collection order inside Suspend/ResumeLayout,
            ' so the layout is applied once.
            MyBase.Controls.Clear()
            For iButon = 0 To _Buttons.Count - 1
                Dim LeButon As TS_BoutonCafet = _Buttons.Item(iButon)
                If RightPos + LeButon.Width > Me.Width Then
                    RightPos = 0
                    BottomPos += LeButon.Height
                End If
                LeButon.Location = New Point(RightPos, BottomPos)
                RightPos += LeButon.Width
                MyBase.Controls.Add(LeButon)
            Next iButon
            Me.ResumeLayout()
        End If
    End Sub

    ''' <summary>
    ''' Deletes the row for this slot, article, screen and register, then reloads the slot; with the
    ''' row gone, SelectBoutons clears the button.
    ''' </summary>
    Private Sub DeleteBoutons(ByVal Index As Int32)
        Dim DsTmp As New DataSet

        Dim Sql As String = "DELETE FROM CFT_ArticleEcran "
        Sql &= " WHERE ArticleEcran_Index_Bouton = " & Index.ToString
        Sql &= " AND Article_Id = " & _Buttons.Item(Index).Article_Id
        Sql &= " AND Ecran_Id = ("
        Sql &= " SELECT Ecran_Id FROM CFT_Ecran"
        Sql &= " WHERE Ecran_Num = " & _Ecran.ToString
        Sql &= " AND Caisse_Id = " & _Caisse_Id.ToString & ")"
        If Not BDD.ExecuteDelete(Sql) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        SelectBoutons(Index)

    End Sub

    ''' <summary>
    ''' Reloads a single button from the database for the current screen and register. It sets the
    ''' visual fields and Article_Id only; ArticleInfo and the keyboard map keep their values until
    ''' Init runs.
    ''' </summary>
    Protected Overridable Sub SelectBoutons(ByVal Index As Int32)
        Dim DsTmp As New DataSet
        Dim TmpButton As TS_BoutonCafet

        Dim SqlSelect As String = "SELECT CFT_Article.*, CFT_ArticleEcran.ArticleEcran_Index_Bouton  "
        SqlSelect &= " FROM CFT_ArticleEcran "
        SqlSelect &= "	INNER JOIN CFT_Article ON CFT_ArticleEcran.Article_Id = CFT_Article.Article_Id"
        SqlSelect &= "	INNER JOIN CFT_Ecran ON CFT_ArticleEcran.Ecran_Id = CFT_Ecran.Ecran_Id"
        SqlSelect &= " WHERE ArticleEcran_Index_Bouton = " & Index.ToString
        SqlSelect &= " AND Ecran_Num = " & _Ecran.ToString
        SqlSelect &= " AND Caisse_Id =  " & _Caisse_Id.ToString
        If Not BDD.ExecuteSelect(SqlSelect, "Bouton", DsTmp) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Else

            TmpButton = _Buttons.Item(Index)

            If DsTmp.Tables(0).Rows.Count > 0 Then
                ' A null Article_Clavier is stored as KeyCode -1, the same marker UpdateBoutons
                ' writes back as Null.
                TmpButton.ShortCut.KeyCode = CInt(IIf(IsDBNull(DsTmp.Tables(0).Rows(0).Item("Article_Clavier")), -1, DsTmp.Tables(0).Rows(0).Item("Article_Clavier")))
                TmpButton.Text = CStr(DsTmp.Tables(0).Rows(0).Item("Article_Lib"))
                TmpButton.BackColor = Color.FromArgb(CInt(DsTmp.Tables(0).Rows(0).Item("Article_Back_Color")))
                TmpButton.ForeColor = Color.FromArgb(CInt(DsTmp.Tables(0).Rows(0).Item("Article_Fore_Color")))
                TmpButton.FontSize = CSng(DsTmp.Tables(0).Rows(0).Item("Article_Font_Size"))
                TmpButton.Article_Id = CInt(DsTmp.Tables(0).Rows(0).Item("Article_Id"))
                TmpButton.ImageFile = CStr(DsTmp.Tables(0).Rows(0).Item("Article_Icon"))

            Else
                ' No row for this slot means the slot is empty, so the button is cleared.
                TmpButton.Clear()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Saves the button's appearance into its CFT_Article row inside one transaction. It then
    ''' either repoints the existing CFT_ArticleEcran row for this slot and screen, or inserts a new
    ''' one. Only the full success path (commit and close) leaves without reloading; every failure
    ''' shows the message and reloads the button from the database.
    ''' </summary>
    Private Sub UpdateBoutons(ByVal Index As Int32)
        Dim DsTmp As New DataSet
        Dim SqlSelect As String
        Dim Sql As String

        If BDD.Open Then
            If BDD.BeginTransaction Then
                ' Finds whether this slot already has a row on the current screen; its Ecran_Id is
                ' reused for the update below.
                SqlSelect = "SELECT Article_Id, CFT_ArticleEcran.Ecran_Id "
                SqlSelect &= " FROM CFT_ArticleEcran "
                SqlSelect &= "	INNER JOIN CFT_Ecran ON CFT_ArticleEcran.Ecran_Id = CFT_Ecran.Ecran_Id"
                SqlSelect &= " WHERE ArticleEcran_Index_Bouton = " & Index
                SqlSelect &= " AND Ecran_Num = " & _Ecran
                SqlSelect &= " AND Caisse_Id = " & _Caisse_Id
                If BDD.ExecuteSelect(SqlSelect, "Article", DsTmp, False) Then

                    Sql = "UPDATE CFT_Article SET "
                    Sql &= " Article_Lib = " & Convert.ToTxtBDD(_Buttons.Item(Index).Text) & ","
                    ' KeyCode -1 means no shortcut and is written as SQL Null.
                    Sql &= " Article_Clavier = " & CStr(IIf(_Buttons.Item(Index).ShortCut.KeyCode = -1, "Null", _Buttons.Item(Index).ShortCut.KeyCode)) & ","
                    Sql &= " Article_Back_Color = " & _Buttons.Item(Index).BackColor.ToArgb & ","
                    Sql &= " Article_Fore_Color = " & _Buttons.Item(Index).ForeColor.ToArgb & ","
                    ' CInt rounds the font size to an integer, for example 12.7 to 13, and uses
                    ' banker's rounding on halves, so 10.5 becomes 10.
                    Sql &= " Article_Font_Size = " & CInt(_Buttons.Item(Index).FontSize) & ","
                    Sql &= " Article_Icon = " & Convert.ToTxtBDD(_Buttons.Item(Index).ImageFile)
                    Sql &= " WHERE Article_Id = " & _Buttons.Item(Index).Article_Id
                    If Not BDD.ExecuteUpdate(Sql, False) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        ' An existing slot row only gets its Article_Id changed; otherwise a new
                        ' row is created.
                        If DsTmp.Tables(0).Rows.Count > 0 Then
                            Sql = "UPDATE CFT_ArticleEcran SET "
                            Sql &= " Article_Id = " & _Buttons.Item(Index).Article_Id
                            Sql &= " WHERE ArticleEcran_Index_Bouton = " & Index
                            Sql &= " AND Ecran_Id = " & DsTmp.Tables(0).Rows(0).Item("Ecran_Id")
                            If Not BDD.ExecuteUpdate(Sql, False) Then
                                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                SelectBoutons(Index)
                                Exit Sub
                            End If
                        Else
                            Sql = "INSERT INTO CFT_ArticleEcran (ArticleEcran_Id, Article_Id, ArticleEcran_Index_Bouton, Ecran_Id"
                            Sql &= " ) VALUES ( "
                            ' The new row's id comes from the database function NextId, and its
                            ' Ecran_Id is looked up from the screen number and register.
                            Sql &= " NextId('CFT_ArticleEcran'),"
                            Sql &= _Buttons.Item(Index).Article_Id.ToString & ","
                            Sql &= Index.ToString & ","
                            Sql &= " (SELECT Ecran_Id FROM CFT_Ecran "
                            Sql &= " WHERE Ecran_Num = " & _Ecran
                            Sql &= " AND Caisse_Id = " & _Caisse_Id & ")"
                            Sql &= ")"
                            If Not BDD.ExecuteInsert(Sql, False) Then
                                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                SelectBoutons(Index)
                                Exit Sub
                            End If
                        End If
                        If Not BDD.CommitTransaction Then
                            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            If Not BDD.Close Then
                                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Else
                                Exit Sub
                            End If
                        End If
                    End If
                Else
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Else
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Else
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        ' Reached on every failure path above, so the button shows what the database holds.
        SelectBoutons(Index)
    End Sub


    ''' <summary>
    ''' Same as Clear(True): stored rows for the current screen are deleted too.
    ''' </summary>
    Public Sub Clear()
        Clear(True)
    End Sub

    ''' <summary>
    ''' With DeleteBoutonsBDD True, all CFT_ArticleEcran rows of the current screen and register are
    ''' deleted first; if that delete fails, the buttons are left untouched. With False, only the
    ''' buttons are cleared.
    ''' </summary>
    Public Sub Clear(ByVal DeleteBoutonsBDD As Boolean)
        Dim TmpButton As TS_BoutonCafet
        Dim Sql As String
        If DeleteBoutonsBDD Then
            Sql = "DELETE FROM CFT_ArticleEcran "
            Sql &= " WHERE Ecran_Id In ("
            Sql &= " SELECT Ecran_Id FROM CFT_Ecran WHERE"
            Sql &= " Ecran_Num = " & _Ecran.ToString
            Sql &= " AND Caisse_Id = " & _Caisse_Id.ToString & ")"
            If Not BDD.ExecuteDelete(Sql) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If
        For Each TmpButton In _Buttons
            TmpButton.Clear()
        Next

    End Sub

    ''' <summary>
    ''' Clears the button on screen, then deletes its stored row and reloads the slot through
    ''' DeleteBoutons.
    ''' </summary>
    Public Sub ClearAt(ByVal Index As Int32)
        _Buttons.Item(Index).Clear()
        DeleteBoutons(Index)


    End Sub

    ''' <summary>
    ''' Returns the Caisse_Id for a register number, or -1 when no row matches. On a failed query, a
    ''' message is shown and the function ends without Return, so it yields the Int32 default, 0.
    ''' </summary>
    Public Function GetCaisseId(ByVal NumCaisse As Integer) As Int32
        Dim DsTmp As New DataSet


        Dim SqlSelectCount As String = "SELECT Caisse_Id "
        SqlSelectCount &= " FROM CFT_Caisse "
        SqlSelectCount &= " WHERE Caisse_Num = " & NumCaisse
        If Not BDD.ExecuteSelect(SqlSelectCount, "Caisse_Id", DsTmp) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If DsTmp.Tables(0).Rows.Count > 0 Then
                Return CInt(DsTmp.Tables(0).Rows(0).Item(0))
            Else
                Return -1
            End If
        End If

    End Function

    ''' <summary>
    ''' Returns the screen number mapped to the key, or -1 when the key is not in the map built by
    ''' Init.
    ''' </summary>
    Public Function GetEcranByKey(ByVal KeyChar As Char) As Int32
        Dim IndexButton As Int32
        Dim ret As Int32 = -1
        If htabKeyChar.ContainsKey(KeyChar) Then
            IndexButton = CInt(htabKeyChar.Item(KeyChar)(0))
            ret = CInt(htabKeyChar.Item(KeyChar)(1))
        End If
        Return ret

    End Function

    Public Overloads Sub Init()
        Init(_Caisse_Id, _Ecran)
    End Sub

    ''' <summary>
    ''' Counts the register's screens, clamps the requested screen, and fills every button of that
    ''' screen. It then rebuilds the key map from all screens. If the register has no screen rows,
    ''' Max is null and nothing changes, not even _Caisse_Id.
    ''' </summary>
    Public Overloads Sub Init(ByVal CaisseId As Int32, ByVal NumEcran As Int32)
        Dim DsTmp As New DataSet
        Dim DsNbEcran As New DataSet

        Dim SqlSelectCount As String = "SELECT Max(Ecran_Num) + 1 As NbEcran"
        SqlSelectCount &= " FROM CFT_Ecran "
        SqlSelectCount &= " WHERE Caisse_Id = " & CaisseId.ToString
        If Not BDD.ExecuteSelect(SqlSelectCount, "Ecran", DsNbEcran) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Else
            If DsNbEcran.Tables("Ecran").Rows.Count > 0 AndAlso Not IsDBNull(DsNbEcran.Tables("Ecran").Rows(0).Item(0)) Then
                _MaxEcran = CInt(DsNbEcran.Tables("Ecran").Rows(0).Item(0))
                _Caisse_Id = CaisseId
                ' Clamping example: with _MaxEcran 3, a request of -1 gives 0 (FirstEcran True),
                ' and a request of 2 gives 2 (LastEcran True); a request above 3 is set to
                ' _MaxEcran itself.
                If NumEcran <= 0 Then
                    _Ecran = 0
                ElseIf NumEcran > _MaxEcran Then
                    _Ecran = _MaxEcran
                Else
                    _Ecran = NumEcran
                End If
                _FirstEcran = (_Ecran = 0)
                _LastEcran = (_Ecran = _MaxEcran - 1)

                Dim SqlSelect As String = "SELECT CFT_Article.*, CFT_ArticleEcran.ArticleEcran_Index_Bouton, Tva_Taux  "
                SqlSelect &= " FROM CFT_ArticleEcran "
                SqlSelect &= "	INNER JOIN CFT_Article ON CFT_ArticleEcran.Article_Id = CFT_Article.Article_Id"
                SqlSelect &= "	INNER JOIN CFT_Ecran ON CFT_ArticleEcran.Ecran_Id = CFT_Ecran.Ecran_Id"
                SqlSelect &= "	LEFT JOIN TSC_Tva ON CFT_Article.Tva_Id = TSC_Tva.Tva_Id"
                SqlSelect &= " WHERE CFT_Ecran.Caisse_Id = " & CaisseId.ToString
                SqlSelect &= " AND CFT_Ecran.Ecran_Num = " & _Ecran.ToString
                If Not BDD.ExecuteSelect(SqlSelect, "Bouton", DsTmp) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                Else
                    ' When the screen has no article rows, the else branch calls Clear(), which
                    ' also deletes this screen's stored rows; the key map then keeps its previous
                    ' content.
                    If DsTmp.Tables(0).Rows.Count > 0 Then
                        For i As Integer = 0 To _Buttons.Count - 1
                            ' Rows are picked per button index; a slot with no row is cleared and
                            ' loses its ArticleInfo, so clicks on it raise nothing.
                            Dim Rows As DataRow() = DsTmp.Tables(0).Select("ArticleEcran_Index_Bouton = " & i)
                            Dim TmpButton As TS_BoutonCafet = _Buttons.Item(i)
                            If Rows.Length = 0 Then
                                TmpButton.Clear()
                                TmpButton.ArticleInfo = Nothing
                            Else
                                If Not IsDBNull(Rows(0).Item("Article_Clavier")) Then
                                    TmpButton.ShortCut.Visible = True
                                    TmpButton.ShortCut.KeyCode = CInt(Rows(0).Item("Article_Clavier"))
                                Else
                                    TmpButton.ShortCut.Visible = False
                                End If

                                TmpButton.Article_Id = CInt(Rows(0).Item("Article_Id"))
                                TmpButton.Text = CStr(Rows(0).Item("Article_Lib"))
                                TmpButton.BackColor = Color.FromArgb(CInt(Rows(0).Item("Article_Back_Color")))
                                TmpButton.ForeColor = Color.FromArgb(CInt(Rows(0).Item("Article_Fore_Color")))
                                TmpButton.FontSize = CSng(Rows(0).Item("Article_Font_Size"))
                                TmpButton.ImageFile = CStr(Rows(0).Item("Article_Icon"))
                                Dim e As New ArticleEventArgs
                                e.Article_Id = CInt(Rows(0).Item("Article_Id"))
                                e.Libelle = CStr(Convert.SiDbNull(Rows(0).Item("Article_Lib"), Convert.RetourDbNull.Nothing))
                                e.Nb_Points = CInt(Convert.SiDbNull(Rows(0).Item("Article_Nb_Points"), Convert.RetourDbNull.Zero))
                                e.Nom = CStr(Convert.SiDbNull(Rows(0).Item("Article_Nom"), Convert.RetourDbNull.Nothing))
                                e.Prix_Revient = CInt(Rows(0).Item("Article_Prix_Revient"))
                                e.Detache = CBool(Rows(0).Item("Article_Detache"))
                                ' Plateau is True only when Famille_Id is not null and equals -1.
                                e.Plateau = CBool(IIf(CBool(Not IsDBNull(Rows(0).Item("Famille_Id"))) AndAlso CBool(Rows(0).Item("Famille_Id") = -1), True, False))
                                ' Tva_Taux comes through a LEFT JOIN, so an article without a VAT
                                ' row gets 0.
                                e.Tva_Taux = CInt(Convert.SiDbNull(Rows(0).Item("Tva_Taux"), Convert.RetourDbNull.Zero))
                                TmpButton.ArticleInfo = e
                            End If
                        Next i


                        ' This query covers every screen of the register, not just the shown one,
                        ' so a key can select an article placed on another screen.
                        SqlSelect = "SELECT CFT_Article.Article_Clavier, CFT_Ecran.Ecran_Num, CFT_ArticleEcran.ArticleEcran_Index_Bouton  "
                        SqlSelect &= " FROM CFT_ArticleEcran "
                        SqlSelect &= "	INNER JOIN CFT_Article ON CFT_ArticleEcran.Article_Id = CFT_Article.Article_Id"
                        SqlSelect &= "	INNER JOIN CFT_Ecran ON CFT_ArticleEcran.Ecran_Id = CFT_Ecran.Ecran_Id"
                        SqlSelect &= " WHERE CFT_Ecran.Caisse_Id = " & CaisseId.ToString
                        SqlSelect &= " AND Not Article_Clavier Is Null"
                        ' The result goes into the same DataSet as a second table named Clavier,
                        ' so Tables(0) still refers to the button rows.
                        If Not BDD.ExecuteSelect(SqlSelect, "Clavier", DsTmp) Then
                            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        Else
                            htabKeyChar.Clear()
                            If DsTmp.Tables("Clavier").Rows.Count > 0 Then
                                For Each Dr As DataRow In DsTmp.Tables("Clavier").Rows
                                    Dim tabInt32(1) As Int32
                                    tabInt32(0) = CInt(Dr.Item("ArticleEcran_Index_Bouton"))
                                    tabInt32(1) = CInt(Dr.Item("Ecran_Num"))
                                    ' The stored key code becomes a character; when two articles
                                    ' share a key, the first row returned keeps it.
                                    Dim KeyChar As Char = Chr(CInt(Dr.Item("Article_Clavier")))
                                    If Not htabKeyChar.ContainsKey(KeyChar) Then htabKeyChar.Add(KeyChar, tabInt32)

                                Next Dr
                            End If

                        End If
                    Else
                        Clear()

                    End If
                End If
            End If
        End If

    End Sub

    Public Overloads Sub KeyPress(ByVal KeyChar As Char)
        KeyPress(KeyChar, True)
    End Sub

    ''' <summary>
    ''' With ReloadEcran True, a key mapped to another screen switches _Ecran and reloads, so the
    ''' looked-up button holds that article. With False, the shown screen stays and the button at
    ''' that index on it is read.
    ''' </summary>
    Public Overloads Sub KeyPress(ByVal KeyChar As Char, ByVal ReloadEcran As Boolean)
        If Me.Enabled Then
            If htabKeyChar.ContainsKey(KeyChar) Then
                Dim IndexButton As Int32 = CInt(htabKeyChar.Item(KeyChar)(0))
                Dim NumEcran As Int32 = CInt(htabKeyChar.Item(KeyChar)(1))
                If ReloadEcran AndAlso _Ecran <> NumEcran Then
                    _Ecran = NumEcran
                    Init()
                End If
                If Not _Buttons.Item(IndexButton).ArticleInfo Is Nothing Then
                    RaiseEvent CurrentButtonClick(_Buttons.Item(IndexButton).ArticleInfo)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Relies on Init's clamping to keep the number in range.
    ''' </summary>
    Public Sub NextEcran()
        Init(_Caisse_Id, _Ecran + 1)

    End Sub

    ''' <summary>
    ''' From screen 0, the request of -1 is clamped back to 0 by Init.
    ''' </summary>
    Public Sub PreviousEcran()
        Init(_Caisse_Id, _Ecran - 1)

    End Sub
#End Region
End Class
