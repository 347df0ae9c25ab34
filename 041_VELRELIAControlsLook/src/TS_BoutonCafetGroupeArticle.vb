' Shows a grid of 35 article buttons and keeps it in step with the database tables that place
' articles on numbered screens for a given Caisse_Id. Init fills every button from the placement
' rows of one screen (or, in the Formule_Id overload, from the articles of a formule and family)
' and builds the htabKeyChar map of keyboard shortcuts. In edit mode, a mouse-up opens a
' configuration dialog whose result UpdateBoutons writes back, and the context menu removes a
' placement through DeleteBoutons; both reload the slot through SelectBoutons. Drag and drop moves
' a placement row, and KeyPress uses the map to raise CurrentButtonClick. The inherited _Buttons
' list, _Ecran, _Caisse_Id and htabKeyChar are shared by all of these, so Init must run before
' KeyPress can find any shortcut.
Imports System.Windows.Forms
Imports VELRELIA
Imports VELRELIA.Global
Imports VELRELIA.Config
Imports VELRELIA.DateTime
Imports VELRELIA.Conversion

''' <summary>
''' The button at position i of Buttons is the slot whose placement rows carry
''' ArticleEcran_Index_Bouton = i, so list order and stored index must stay the same.
''' </summary>
Public Class TS_BoutonCafetGroupeArticle

    Inherits TS_BoutonCafetGroupe

    ''' <summary>
    ''' Creates the fixed set of 35 slots, numbered 0 to 34. The formule overload of Init also
    ''' relies on this count through its LIMIT 35.
    ''' </summary>
    Sub New()

        Dim i As Integer
        For i = 0 To 34

            Dim CurButton As New TS_BoutonCafetArticle()
            ' Names run from BoutonCafet0 to BoutonCafet34, one per slot index.
            CurButton.Name = "BoutonCafet" & i.ToString
            Buttons.Add(CurButton)
            Me.Controls.Add(Buttons(i))

        Next

    End Sub

    ''' <summary>
    ''' Removes the stored placement of one slot on the current screen and then rereads that slot.
    ''' When the slot no longer has a row, SelectBoutons empties the button. If the delete fails,
    ''' only a message is shown and the button keeps its content.
    ''' </summary>
    Private Sub DeleteBoutons(ByVal Index As Integer)

        Dim Data As New DataSet
        Dim SQLString As String

        SQLString = "DELETE FROM CFT_ArticleEcran "
        SQLString &= " WHERE ArticleEcran_Index_Bouton = " & Index.ToString
        ' The article id is read from the button, so the row is matched on slot, screen and the
        ' article the button holds at call time.
        SQLString &= " AND Article_Id = " & CType(_Buttons(Index), TS_BoutonCafetArticle).Article_Id
        SQLString &= " AND Ecran_Id = ("
        SQLString &= " SELECT Ecran_Id FROM CFT_Ecran"
        SQLString &= " WHERE Ecran_Num = " & _Ecran.ToString
        SQLString &= " AND Caisse_Id = " & _Caisse_Id.ToString & ")"

        If Not BDD.ExecuteDelete(SQLString) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        SelectBoutons(Index)

    End Sub

    ''' <summary>
    ''' Rereads the article placed at one slot of the current screen and copies its display fields
    ''' onto the button, or empties the button when no row matches. Unlike Init, it leaves
    ''' ArticleInfo and Shortcut.Visible as they are.
    ''' </summary>
    Protected Overrides Sub SelectBoutons(ByVal Index As Integer)

        Dim Data As New DataSet
        Dim SQLString As String

        SQLString = "SELECT CFT_Article.*, CFT_ArticleEcran.ArticleEcran_Index_Bouton  "
        SQLString &= " FROM CFT_ArticleEcran "
        SQLString &= "	INNER JOIN CFT_Article ON CFT_ArticleEcran.Article_Id = CFT_Article.Article_Id"
        SQLString &= "	INNER JOIN CFT_Ecran ON CFT_ArticleEcran.Ecran_Id = CFT_Ecran.Ecran_Id"
        SQLString &= " WHERE ArticleEcran_Index_Bouton = " & Index.ToString
        SQLString &= " AND Ecran_Num = " & Ecran.ToString
        SQLString &= " AND Caisse_Id =  " & Caisse_Id.ToString

        If Not (BDD.ExecuteSelect(SQLString, "Bouton", Data)) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' The rest of the method reads only the first row, so a slot with several placement rows
        ' shows the first one the database returns.
        Dim CurButton As TS_BoutonCafetArticle = Buttons(Index)

        If Data.Tables(0).Rows.Count > 0 Then

            ' A NULL shortcut becomes KeyCode -1, and UpdateBoutons turns -1 back into NULL, so
            ' the value survives a save-and-reload cycle.
            CurButton.Shortcut.KeyCode = IIf(IsDBNull(Data.Tables(0).Rows(0).Item("Article_Clavier")), -1, Data.Tables(0).Rows(0).Item("Article_Clavier"))
            CurButton.Text = Data.Tables(0).Rows(0).Item("Article_Lib")
            ' Colours are stored as the integer from Color.ToArgb and rebuilt here with
            ' Color.FromArgb, which preserves the alpha channel as well.
            CurButton.BackColor = Color.FromArgb(Data.Tables(0).Rows(0).Item("Article_Back_Color"))
            CurButton.ForeColor = Color.FromArgb(Data.Tables(0).Rows(0).Item("Article_Fore_Color"))
            CurButton.FontSize = Data.Tables(0).Rows(0).Item("Article_Font_Size")
            CurButton.Article_Id = Data.Tables(0).Rows(0).Item("Article_Id")
            CurButton.ImageFile = Data.Tables(0).Rows(0).Item("Article_Icon")

        Else

            CurButton.Clear()

        End If

    End Sub

    ''' <summary>
    ''' Saves the edited button in one transaction. It opens the connection, checks whether the slot
    ''' already has a placement row, rewrites the article's display fields, and then either repoints
    ''' the existing placement or inserts a new one. After the commit it closes the connection and
    ''' rereads the slot, so the button shows exactly what was stored.
    ''' </summary>
    Protected Sub UpdateBoutons(ByVal Index As Integer)

        Dim Data As New DataSet
        Dim SQLString As String

        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' The number of rows found here decides between updating and inserting further down. The
        ' Ecran_Id it returns is reused in the update's WHERE clause.
        SQLString = "SELECT Article_Id, CFT_ArticleEcran.Ecran_Id "
        SQLString &= " FROM CFT_ArticleEcran "
        SQLString &= "	INNER JOIN CFT_Ecran ON CFT_ArticleEcran.Ecran_Id = CFT_Ecran.Ecran_Id"
        SQLString &= " WHERE ArticleEcran_Index_Bouton = " & Index
        SQLString &= " AND Ecran_Num = " & Ecran
        SQLString &= " AND Caisse_Id = " & Caisse_Id

        If Not (BDD.ExecuteSelect(SQLString, "Article", Data, False)) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        SQLString = "UPDATE CFT_Article SET "
        ' Label and icon path go through Convert.ToTxtBDD before being placed in the SQL text. The
        ' numeric fields are concatenated directly.
        SQLString &= " Article_Lib = " & Convert.ToTxtBDD(_Buttons(Index).Text) & ","
        ' A KeyCode of -1 (no shortcut) is written as NULL. Any other code is stored as its
        ' number.
        SQLString &= " Article_Clavier = " & IIf(_Buttons(Index).Shortcut.KeyCode = -1, "Null", _Buttons(Index).Shortcut.KeyCode) & ","
        SQLString &= " Article_Back_Color = " & _Buttons(Index).BackColor.ToArgb() & ","
        SQLString &= " Article_Fore_Color = " & _Buttons(Index).ForeColor.ToArgb() & ","
        ' CInt rounds half to even, so a font size of 12.5 is stored as 12 and 13.5 as 14.
        SQLString &= " Article_Font_Size = " & CInt(_Buttons(Index).FontSize) & ","
        SQLString &= " Article_Icon = " & Convert.ToTxtBDD(_Buttons(Index).ImageFile)
        ' The article row is changed, so every screen placement pointing to the same Article_Id
        ' shows the new label, colours and icon after its next load.
        SQLString &= " WHERE Article_Id = " & CType(_Buttons(Index), TS_BoutonCafetArticle).Article_Id

        If Not (BDD.ExecuteUpdate(SQLString, False)) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' An existing placement keeps its row and Ecran_Id and only receives the button's current
        ' Article_Id.
        If Data.Tables(0).Rows.Count > 0 Then

            SQLString = "UPDATE CFT_ArticleEcran SET "
            SQLString &= " Article_Id = " & CType(_Buttons(Index), TS_BoutonCafetArticle).Article_Id
            SQLString &= " WHERE ArticleEcran_Index_Bouton = " & Index
            SQLString &= " AND Ecran_Id = " & Data.Tables(0).Rows(0).Item("Ecran_Id")

            If Not (BDD.ExecuteUpdate(SQLString, False)) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

        Else

            ' No placement exists yet for this slot, so a new row is inserted. Its id comes from
            ' the database-side NextId call, and its Ecran_Id comes from a subquery on the current
            ' screen number and Caisse_Id.
            SQLString = "INSERT INTO CFT_ArticleEcran (ArticleEcran_Id, Article_Id, ArticleEcran_Index_Bouton, Ecran_Id"
            SQLString &= " ) VALUES ( "
            SQLString &= " NextId('CFT_ArticleEcran'),"
            SQLString &= CType(Buttons(Index), TS_BoutonCafetArticle).Article_Id.ToString & ","
            SQLString &= Index.ToString & ","
            SQLString &= " (SELECT Ecran_Id FROM CFT_Ecran "
            SQLString &= " WHERE Ecran_Num = " & _Ecran
            SQLString &= " AND Caisse_Id = " & _Caisse_Id & ")"
            SQLString &= ")"

            If Not (BDD.ExecuteInsert(SQLString, False)) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

        End If

        If Not (BDD.CommitTransaction(False)) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If Not (BDD.Close()) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Rereading after the commit replaces whatever the dialog left on the button with the
        ' stored values.
        SelectBoutons(Index)

    End Sub

    ''' <summary>
    ''' Nothing happens while Locked is set. In edit mode with a valid index, the left button edits
    ''' the slot and the right button opens its context menu. Outside edit mode, a button holding an
    ''' article raises CurrentButtonClick.
    ''' </summary>
    Protected Overrides Sub _Buttons_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        If Locked Then Exit Sub

        Dim Index As Integer = CType(sender, TS_BoutonCafetArticle).Index

        If Me.ModeEdit = ControlsLook.BoutonCafet.AllowEdit AndAlso Index > -1 Then

            Select Case e.Button

                Case MouseButtons.Left
                    ' Chagement du bouton uniquement s'il on est en mode Modification 
                    Dim FrmConfig As New TS_BoutonCafetConfig(Buttons(Index))
                    FrmConfig.Caisse_Id = Me.Caisse_Id
                    ' The dialog receives the button object itself. On cancel, SelectBoutons
                    ' rereads the stored values so that nothing changed in the dialog stays on
                    ' screen.
                    If FrmConfig.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        ' The slot is written only when an article id above zero has been set on
                        ' it.
                        If CType(Buttons(Index), TS_BoutonCafetArticle).Article_Id > 0 Then
                            UpdateBoutons(Index)
                        End If
                    Else
                        SelectBoutons(Index)
                    End If
                    Cursor.Current = Cursors.Default
                    ' ArticleChanged depends only on the dialog's ModifArticle flag, so it can be
                    ' raised even after a cancel.
                    If FrmConfig.ModifArticle Then
                        RaiseEvent ArticleChanged()
                    End If
                Case MouseButtons.Right
                    Buttons(Index).ShowContextMenu()

            End Select

        ElseIf CType(Buttons(Index), TS_BoutonCafetArticle).ArticleInfo IsNot Nothing Then
            RaiseEvent CurrentButtonClick(CType(Buttons(Index), TS_BoutonCafetArticle).ArticleInfo)
        End If

        ' The inherited drag start area is emptied after each processed mouse-up. A locked group
        ' exits before reaching this line.
        dragBoxFromMouseDown = Rectangle.Empty

    End Sub

    ''' <summary>
    ''' Carries the ArticleEventArgs that Init stored on the button. It is raised by a mouse-up
    ''' outside edit mode and by KeyPress.
    ''' </summary>
    Public Event CurrentButtonClick(ByVal e As ArticleEventArgs)
    ''' <summary>
    ''' Lets the owner know that the configuration dialog reported a change to an article.
    ''' </summary>
    Public Event ArticleChanged()

    ''' <summary>
    ''' The slot's placement is deleted only after the user answers Yes. Any other answer leaves
    ''' both the database and the button unchanged.
    ''' </summary>
    Protected Overrides Sub _Buttons_ContextMenuClick(ByVal Index As Integer)

        If MessageBox.Show("Etes-vous sûr de vouloir supprimer les données de ce bouton ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            DeleteBoutons(Index)
        End If

    End Sub

    ''' <summary>
    ''' Deletes every placement of the current screen and then empties all buttons.
    ''' </summary>
    Overloads Sub Clear()

        Clear(True)

    End Sub

    ''' <summary>
    ''' When DeleteBoutonsBDD is False, only the buttons are emptied. Init uses this form when a
    ''' screen has no rows. If the database delete fails, the method exits and the buttons keep
    ''' their content.
    ''' </summary>
    Overloads Sub Clear(ByVal DeleteBoutonsBDD As Boolean)

        Dim SQLString As String

        If DeleteBoutonsBDD Then

            SQLString = "DELETE FROM CFT_ArticleEcran "
            SQLString &= " WHERE Ecran_Id In ("
            SQLString &= " SELECT Ecran_Id FROM CFT_Ecran WHERE"
            SQLString &= " Ecran_Num = " & Ecran.ToString
            SQLString &= " AND Caisse_Id = " & Caisse_Id.ToString & ")"

            If Not BDD.ExecuteDelete(SQLString) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

        End If

        ' The typed loop variable requires every element of Buttons to be a TS_BoutonCafetArticle,
        ' which holds for the buttons the constructor creates.
        For Each Btn As TS_BoutonCafetArticle In Buttons
            Btn.Clear()
        Next

    End Sub

    ''' <summary>
    ''' Empties the button on screen first, then lets DeleteBoutons remove the stored placement and
    ''' reread the slot.
    ''' </summary>
    Sub ClearAt(ByVal Index As Integer)

        Buttons(Index).Clear()
        DeleteBoutons(Index)

    End Sub

    ''' <summary>
    ''' Reloads the current Caisse_Id and screen with the day filter on. Drag and drop and KeyPress
    ''' call it after changing the placement or the screen.
    ''' </summary>
    Overloads Sub Init()

        Me.Init(Caisse_Id, Ecran, True)

    End Sub

    ''' <summary>
    ''' Counts the screens of the caisse, clamps the requested screen number, and loads the
    ''' placements of that screen into every slot. It then rebuilds the shortcut map across all
    ''' screens of the caisse. If the caisse has no screen, the Max returns NULL and nothing is
    ''' changed, not even Caisse_Id.
    ''' </summary>
    Overloads Sub Init(ByVal CaisseId As Integer, ByVal NumEcran As Integer, ByVal gererArticleJour As Boolean)

        Dim Data As New DataSet
        Dim Data2 As New DataSet
        Dim SQLString As String

        ' Gives the screen count as the highest number plus one. For screens numbered 0, 1 and 2,
        ' NbEcran is 3.
        SQLString = "SELECT Max(Ecran_Num) + 1 As NbEcran"
        SQLString &= " FROM CFT_Ecran "
        SQLString &= " WHERE Caisse_Id = " & CaisseId.ToString

        If Not (BDD.ExecuteSelect(SQLString, "Ecran", Data2)) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If Data2.Tables("Ecran").Rows.Count > 0 Then

            If Not IsDBNull(Data2.Tables("Ecran").Rows(0).Item(0)) Then

                _MaxEcran = Data2.Tables("Ecran").Rows(0).Item(0)

                Caisse_Id = CaisseId
                ' A negative or zero request gives 0, and a request above the count is capped at
                ' it. With NbEcran 3, a request of 5 gives _Ecran 3.
                If NumEcran <= 0 Then
                    _Ecran = 0
                ElseIf NumEcran > _MaxEcran Then
                    _Ecran = _MaxEcran
                Else
                    _Ecran = NumEcran
                End If

                ' The inner '=' is a comparison, so each flag becomes True or False. With
                ' _MaxEcran 3, screen 2 sets _LastEcran, while screen 3 sets neither flag.
                _FirstEcran = _Ecran = 0
                _LastEcran = _Ecran = _MaxEcran - 1

                SQLString = "SELECT CFT_Article.*, CFT_ArticleEcran.ArticleEcran_Index_Bouton, Tva_Taux, CFT_Famille.Famille_Famille_Id  "
                SQLString &= " FROM CFT_ArticleEcran "
                SQLString &= "	INNER JOIN CFT_Article ON CFT_ArticleEcran.Article_Id = CFT_Article.Article_Id"
                SQLString &= "	INNER JOIN CFT_Ecran ON CFT_ArticleEcran.Ecran_Id = CFT_Ecran.Ecran_Id"
                SQLString &= "	LEFT JOIN TSC_Tva ON CFT_Article.Tva_Id = TSC_Tva.Tva_Id"
                SQLString &= "   LEFT JOIN CFT_Famille ON CFT_Article.Famille_Id = CFT_Famille.Famille_Id"
                SQLString &= " WHERE CFT_Ecran.Caisse_Id = " & CaisseId.ToString
                SQLString &= " AND CFT_Ecran.Ecran_Num = " & _Ecran.ToString

                ' Keeps only articles whose article_article_du_jour mask has the bit for today,
                ' using SQL bitwise AND. For jour = 3 the bit is 2^2 = 4, so a mask of 5 (binary
                ' 101) passes and a mask of 2 does not.
                If gererArticleJour Then
                    Dim jour As Integer = DateTime.DateTime.GetDayOfWeek(Now)
                    SQLString &= " AND CFT_Article.article_article_du_jour & CAST(power(2, " & (jour - 1) & ") AS integer) = power(2, " & (jour - 1) & ")  "
                End If

                If Not (BDD.ExecuteSelect(SQLString, "Bouton", Data)) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                ' When the screen has no rows at all, the else branch empties the buttons without
                ' touching the database. In that case the shortcut map below is not rebuilt.
                If Data.Tables(0).Rows.Count > 0 Then

                    For i As Integer = 0 To _Buttons.Count - 1

                        ' Filters the loaded rows in memory by slot index, so one query serves all
                        ' 35 slots. Only the first matching row is used.
                        Dim ListeRowsBouton = Data.Tables(0).Select("ArticleEcran_Index_Bouton = " & i)
                        Dim CurButton As TS_BoutonCafetArticle = _Buttons(i)

                        If ListeRowsBouton.Length = 0 Then
                            CurButton.Clear()
                            ' An empty slot also loses its ArticleInfo, so clicking it raises no
                            ' CurrentButtonClick.
                            CurButton.ArticleInfo = Nothing
                        Else
                            If Not IsDBNull(ListeRowsBouton(0).Item("Article_Clavier")) Then
                                CurButton.Shortcut.Visible = True
                                CurButton.Shortcut.KeyCode = ListeRowsBouton(0).Item("Article_Clavier")
                            Else
                                CurButton.Shortcut.Visible = False
                            End If
                            CurButton.Article_Id = ListeRowsBouton(0).Item("Article_Id")
                            CurButton.Text = ListeRowsBouton(0).Item("Article_Lib")
                            CurButton.BackColor = Color.FromArgb(ListeRowsBouton(0).Item("Article_Back_Color"))
                            CurButton.ForeColor = Color.FromArgb(ListeRowsBouton(0).Item("Article_Fore_Color"))
                            CurButton.FontSize = ListeRowsBouton(0).Item("Article_Font_Size")
                            CurButton.ImageFile = ListeRowsBouton(0).Item("Article_Icon")
                            Dim article As New ArticleEventArgs()
                            article.Article_Id = ListeRowsBouton(0).Item("Article_Id")
                            ' An article whose family has a parent reports the parent as
                            ' Famille_Id and its own family as SousFamille_Id. Otherwise its own
                            ' family is the Famille_Id and SousFamille_Id is left unset.
                            If Not IsDBNull(ListeRowsBouton(0).Item("Famille_Id")) Then
                                If IsDBNull(ListeRowsBouton(0).Item("Famille_Famille_Id")) Then
                                    article.Famille_Id = ListeRowsBouton(0).Item("Famille_Id")
                                Else
                                    article.Famille_Id = ListeRowsBouton(0).Item("Famille_Famille_Id")
                                    article.SousFamille_Id = ListeRowsBouton(0).Item("Famille_Id")
                                End If
                            End If
                            article.Libelle = Conversion.Convert.SiDBNull(ListeRowsBouton(0).Item("Article_Lib"), 1)
                            article.Nb_Points = Conversion.Convert.SiDBNull(ListeRowsBouton(0).Item("Article_Nb_Points"), 2)
                            article.Nom = Conversion.Convert.SiDBNull(ListeRowsBouton(0).Item("Article_Nom"), 1)
                            article.Prix_Revient = Conversion.Convert.SiDBNull(ListeRowsBouton(0).Item("Article_Prix_Revient"), 2)
                            article.Detache = ListeRowsBouton(0).Item("Article_Detache")
                            ' Plateau is True only when the article's Famille_Id is exactly -1. A
                            ' NULL family gives False.
                            article.Plateau = IIf(Not IsDBNull(ListeRowsBouton(0).Item("Famille_Id")) AndAlso ListeRowsBouton(0).Item("Famille_Id") = -1, True, False)
                            article.Tva_Taux = Conversion.Convert.SiDBNull(ListeRowsBouton(0).Item("Tva_Taux"), 2)
                            article.ArticleStock = Conversion.Convert.SiDBNull(ListeRowsBouton(0).Item("Article_Stock"), 2)
                            CurButton.ArticleInfo = article
                        End If
                    Next

                    ' This query is not limited to the current screen. Shortcuts therefore map to
                    ' placements on every screen of the caisse, which lets KeyPress reach an
                    ' article that is not currently shown.
                    SQLString = "SELECT CFT_Article.Article_Clavier, CFT_Ecran.Ecran_Num, CFT_ArticleEcran.ArticleEcran_Index_Bouton  "
                    SQLString &= " FROM CFT_ArticleEcran "
                    SQLString &= "	INNER JOIN CFT_Article ON CFT_ArticleEcran.Article_Id = CFT_Article.Article_Id"
                    SQLString &= "	INNER JOIN CFT_Ecran ON CFT_ArticleEcran.Ecran_Id = CFT_Ecran.Ecran_Id"
                    SQLString &= " WHERE CFT_Ecran.Caisse_Id = " & CaisseId.ToString
                    SQLString &= " AND Not Article_Clavier Is Null"

                    ' The result becomes a second table, Clavier, in the same DataSet. Tables(0)
                    ' is still the Bouton table read above.
                    If Not (BDD.ExecuteSelect(SQLString, "Clavier", Data)) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If

                    htabKeyChar.Clear()

                    If Data.Tables("Clavier").Rows.Count > 0 Then
                        For Each Row As DataRow In Data.Tables("Clavier").Rows

                            ' Each map entry is a two-element array: slot index first, then screen
                            ' number. KeyPress reads it in that order.
                            Dim tabInfoAjout(1) As Integer
                            tabInfoAjout(0) = Row("ArticleEcran_Index_Bouton")
                            tabInfoAjout(1) = Row("Ecran_Num")

                            Dim CharKeyCode As Char = Chr(Row("Article_Clavier"))
                            ' When two placements share a shortcut, the first row returned is
                            ' kept, and the query sets no order.
                            If Not htabKeyChar.ContainsKey(CharKeyCode) Then
                                htabKeyChar.Add(CharKeyCode, tabInfoAjout)
                            End If
                        Next
                    End If

                Else

                    Clear(False)

                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Fills the buttons with up to 35 articles of one formule whose family, or the parent of that
    ''' family, equals FamilleId. Articles are sorted by label, and offset selects the page: 35
    ''' skips the first 35 rows, while -1 adds no OFFSET clause. This overload changes neither
    ''' _Ecran nor the shortcut map. Buttons past the last returned row keep their current content.
    ''' </summary>
    Overloads Sub Init(ByVal FormuleId As Integer, ByVal FamilleId As Integer, ByVal FirstEcran As Boolean, ByVal gererArticleJour As Boolean, Optional offset As Integer = -1)

        Dim Data As New DataSet
        Dim Data3 As New DataSet
        Dim SQLString As String


        ' There is no screen numbering in this mode, so the first-screen flag is taken from the
        ' caller.
        _FirstEcran = FirstEcran

        'Récupérer tout les articles (avec la famille = famille) d'une formule
        'Puis remplir les boutons (35)
        'Les boutons sont indexés du haut gauche en bas droite 

        SQLString = "SELECT DISTINCT (a.*), familleEnfant.Famille_Famille_Id"
        SQLString &= " FROM Cft_Article a"
        SQLString &= " INNER JOIN Cft_FormuleArticle fa on fa.Article_Id = a.Article_Id"
        SQLString &= " INNER JOIN Cft_Famille familleEnfant on familleEnfant.Famille_Id = a.Famille_Id"
        SQLString &= " LEFT JOIN Cft_Famille familleParent on familleParent.Famille_Id = familleEnfant.Famille_Famille_Id"
        SQLString &= " WHERE fa.Formule_Id = " & FormuleId
        ' Matches an article either through its own family or through that family's parent.
        ' DISTINCT drops repeats when the formule lists the same article more than once.
        SQLString &= " AND (familleParent.famille_Id = " & FamilleId & " OR familleEnfant.famille_Id = " & FamilleId & ")"
        If gererArticleJour Then
            Dim jour As Integer = DateTime.DateTime.GetDayOfWeek(Now)
            SQLString &= " AND a.article_article_du_jour & CAST(power(2, " & (jour - 1) & ") AS integer) = power(2, " & (jour - 1) & ")  "
        End If
        SQLString &= " ORDER BY a.Article_Lib"
        SQLString &= " LIMIT " & 35
        If offset <> -1 Then SQLString &= " OFFSET " & offset

        If Not (BDD.ExecuteSelect(SQLString, "Bouton", Data)) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If Data.Tables(0).Rows.Count > 0 Then


            Dim i As Integer
            ' Math.Min keeps i inside the 35 buttons even if more rows were returned.
            For i = 0 To Math.Min(Data.Tables(0).Rows.Count, 35) - 1

                Dim RowBouton As DataRow = Data.Tables(0).Rows(i)
                Dim CurButton As TS_BoutonCafetArticle = _Buttons(i)

                If Not IsDBNull(RowBouton.Item("Article_Clavier")) Then
                    CurButton.Shortcut.Visible = True
                    CurButton.Shortcut.KeyCode = RowBouton.Item("Article_Clavier")
                Else
                    CurButton.Shortcut.Visible = False
                End If

                CurButton.Article_Id = RowBouton.Item("Article_Id")
                CurButton.Text = RowBouton.Item("Article_Lib")
                CurButton.BackColor = Color.FromArgb(RowBouton.Item("Article_Back_Color"))
                CurButton.ForeColor = Color.FromArgb(RowBouton.Item("Article_Fore_Color"))
                CurButton.FontSize = RowBouton.Item("Article_Font_Size")
                CurButton.ImageFile = RowBouton.Item("Article_Icon")

                Dim article As New ArticleEventArgs()
                article.Article_Id = RowBouton.Item("Article_Id")
                ' Only this overload sets Formule_Id on the event data. Nb_Points, Prix_Revient
                ' and Tva_Taux are not set here.
                article.Formule_Id = FormuleId
                If Not IsDBNull(RowBouton.Item("Famille_Id")) Then
                    If IsDBNull(RowBouton.Item("Famille_Famille_Id")) Then
                        article.Famille_Id = RowBouton.Item("Famille_Id")
                    Else
                        article.Famille_Id = RowBouton.Item("Famille_Famille_Id")
                        article.SousFamille_Id = RowBouton.Item("Famille_Id")
                    End If
                End If

                article.Libelle = Conversion.Convert.SiDBNull(RowBouton.Item("Article_Lib"), 1)
                article.Nom = Conversion.Convert.SiDBNull(RowBouton.Item("Article_Nom"), 1)
                article.Detache = RowBouton.Item("Article_Detache")
                article.Plateau = IIf(Not IsDBNull(RowBouton.Item("Famille_Id")) AndAlso RowBouton.Item("Famille_Id") = -1, True, False)
                article.ArticleStock = Conversion.Convert.SiDBNull(RowBouton.Item("Article_Stock"), 2)

                CurButton.ArticleInfo = article

            Next

        Else

            Clear(False)

        End If


    End Sub

    ''' <summary>
    ''' Applies the same screen count, clamping and day filter as Init and reports whether the
    ''' chosen screen has at least one placed article. It returns False when the query fails or the
    ''' caisse has no screen, because the function then ends without a Return.
    ''' </summary>
    Public Shared Function existeArticle(ByVal CaisseId As Integer, ByVal NumEcran As Integer, ByVal gererArticleJour As Boolean) As Boolean

        Dim Data As New DataSet
        Dim Data2 As New DataSet
        Dim SQLString As String

        SQLString = "SELECT Max(Ecran_Num) + 1 As NbEcran"
        SQLString &= " FROM CFT_Ecran "
        SQLString &= " WHERE Caisse_Id = " & CaisseId.ToString

        If Not (BDD.ExecuteSelect(SQLString, "Ecran", Data2)) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If

        If Data2.Tables("Ecran").Rows.Count > 0 Then

            If Not IsDBNull(Data2.Tables("Ecran").Rows(0).Item(0)) Then

                ' NbEcran 3 with a request of 7 checks screen 3, exactly as Init would display it.
                Dim MaxEcran As Integer = Data2.Tables("Ecran").Rows(0).Item(0)

                Dim Ecran As Integer
                If NumEcran <= 0 Then
                    Ecran = 0
                ElseIf NumEcran > MaxEcran Then
                    Ecran = MaxEcran
                Else
                    Ecran = NumEcran
                End If


                SQLString = "SELECT CFT_Article.*, CFT_ArticleEcran.ArticleEcran_Index_Bouton, Tva_Taux, CFT_Famille.Famille_Famille_Id  "
                SQLString &= " FROM CFT_ArticleEcran "
                SQLString &= "	INNER JOIN CFT_Article ON CFT_ArticleEcran.Article_Id = CFT_Article.Article_Id"
                SQLString &= "	INNER JOIN CFT_Ecran ON CFT_ArticleEcran.Ecran_Id = CFT_Ecran.Ecran_Id"
                SQLString &= "	LEFT JOIN TSC_Tva ON CFT_Article.Tva_Id = TSC_Tva.Tva_Id"
                SQLString &= "   LEFT JOIN CFT_Famille ON CFT_Article.Famille_Id = CFT_Famille.Famille_Id"
                SQLString &= " WHERE CFT_Ecran.Caisse_Id = " & CaisseId.ToString
                SQLString &= " AND CFT_Ecran.Ecran_Num = " & Ecran.ToString

                If gererArticleJour Then
                    Dim jour As Integer = DateTime.DateTime.GetDayOfWeek(Now)
                    SQLString &= " AND CFT_Article.article_article_du_jour & CAST(power(2, " & (jour - 1) & ") AS integer) = power(2, " & (jour - 1) & ")  "
                End If

                If Not (BDD.ExecuteSelect(SQLString, "Bouton", Data)) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Function
                End If

                Return Data.Tables(0).Rows.Count > 0

            End If

        End If


    End Function

    ''' <summary>
    ''' Accepts only a move of a button that holds an article. It then moves that button's placement
    ''' row onto the target slot of this group's current screen, asking first when the target is
    ''' already used. Finally it reloads this group, and also the source group when the source was
    ''' on another screen.
    ''' </summary>
    Protected Overrides Sub _Buttons_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)

        If e.Data.GetDataPresent(GetType(TS_BoutonCafetArticle)) AndAlso e.Effect = DragDropEffects.Move AndAlso e.Data.GetData(GetType(TS_BoutonCafetArticle)).Article_Id > 0 Then

            Dim DestButton As TS_BoutonCafetArticle = CType(sender, TS_BoutonCafetArticle)
            Dim SourceButton As TS_BoutonCafetArticle = e.Data.GetData(GetType(TS_BoutonCafetArticle))
            ' The source group is taken from the dragged button's Tag, so Tag must hold the
            ' TS_BoutonCafetGroupe that owns it.
            Dim SourceButtonGroupe As TS_BoutonCafetGroupe = SourceButton.Tag

            Dim SourceEcran As Integer = SourceButtonGroupe.Ecran
            Dim ConfirmChangement As Boolean
            Dim SQLString As String

            If DestButton.Article_Id > 0 Then

                ' Answering No ends the drop with nothing changed. Answering Yes frees the target
                ' slot so that the moved row is the only placement at that index.
                ConfirmChangement = MessageBox.Show("Ce bouton est déjà attribué à un article." & vbNewLine & _
                                                    "Voulez-vous le remplacer ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes

                If ConfirmChangement Then

                    SQLString = " DELETE FROM CFT_ArticleEcran"
                    SQLString &= " WHERE  ArticleEcran_Index_Bouton = " & DestButton.Index.ToString
                    SQLString &= " AND Ecran_Id = "
                    SQLString &= "	(SELECT Ecran_Id FROM CFT_Ecran"
                    SQLString &= "		WHERE Ecran_Num = " & Me.Ecran
                    SQLString &= "		AND Caisse_Id = " & Me.Caisse_Id & ")"

                    If Not (BDD.ExecuteDelete(SQLString)) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If

                Else

                    Exit Sub

                End If

            End If

            ' Both screen subqueries filter on this group's Caisse_Id, so the source row is also
            ' looked up under that caisse.
            Dim sousRequeteEcran As String
            sousRequeteEcran = "SELECT Ecran_Id FROM CFT_Ecran"
            sousRequeteEcran &= "	WHERE Caisse_Id = " & Me.Caisse_Id

            ' The source placement row is rewritten in place. For example, slot 3 on screen 0
            ' dropped on slot 10 of screen 1 becomes slot 10, screen 1, with the same article.
            SQLString = "UPDATE CFT_ArticleEcran SET "
            SQLString &= " ArticleEcran_Index_Bouton = " & DestButton.Index.ToString & ","
            SQLString &= "	Article_Id = " & SourceButton.Article_Id & ","
            SQLString &= "	Ecran_Id = (" & sousRequeteEcran
            SQLString &= "		AND Ecran_Num = " & Me.Ecran & ")"
            SQLString &= " WHERE ArticleEcran_Index_Bouton = " & SourceButton.Index.ToString
            SQLString &= "	AND Ecran_Id = (" & sousRequeteEcran
            SQLString &= "	AND Ecran_Num = " & SourceEcran & ")"

            If Not (BDD.ExecuteUpdate(SQLString)) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            Me.Init()

            ' On the same screen, both slots belong to this group and Me.Init has already
            ' refreshed them. Otherwise the source group reloads its own screen.
            If Ecran <> SourceEcran Then
                CType(SourceButtonGroupe, TS_BoutonCafetGroupeArticle).Init(Me.Caisse_Id, SourceEcran, True)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Looks up a typed character in the shortcut map built by Init. A disabled group ignores it.
    ''' With ReloadEcran set, the group first switches to the screen that holds the article. Without
    ''' it, the stored index is applied to the buttons currently shown.
    ''' </summary>
    Public Overloads Sub KeyPress(ByVal KeyChar As Char, ByVal ReloadEcran As Boolean)

        If Not Me.Enabled Then Exit Sub

        If htabKeyChar.ContainsKey(KeyChar) Then

            Dim Index As Integer = htabKeyChar(KeyChar)(0)
            Dim EcranBouton As Integer = htabKeyChar(KeyChar)(1)

            ' Init rebuilds both the buttons and the map for the new screen before the slot is
            ' read.
            If ReloadEcran AndAlso _Ecran <> EcranBouton Then
                _Ecran = EcranBouton
                Me.Init()
            End If

            ' An empty slot, whose ArticleInfo is Nothing, raises no event.
            If CType(_Buttons(Index), TS_BoutonCafetArticle).ArticleInfo IsNot Nothing Then
                RaiseEvent CurrentButtonClick(CType(_Buttons(Index), TS_BoutonCafetArticle).ArticleInfo)
            End If

        End If

    End Sub

End Class
