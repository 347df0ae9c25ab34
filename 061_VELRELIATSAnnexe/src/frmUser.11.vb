' Manages the user-account grid of the form. It loads users and their group memberships into a
' two-band grid, adds a blank user with one child row per group, checks the input, and writes
' inserts, updates and deletes back to the database. SelectListeUser fills a DataSet with a "User"
' table and a "Group" table linked on User_Id and binds it. It then calls ModifGridUser, which
' sets captions, hidden columns, the password editor and the host drop-down built by
' SelectListeHote. InsertUser, UpdateUser and DeleteUser each open the connection, run their SQL,
' close it and call SelectListeUser again, and the "Selection" checkbox in band 1 decides which
' rows are written to TSF_UsersInGroupe.
Imports VELRELIA.ControlsLook
Imports VELRELIA.Global
Imports VELRELIA.Conversion
Imports VELRELIA.Affichage
Imports VELRELIA.Forms

Partial Public Class frmUser
    Inherits FormTS

    ''' <summary>
    ''' Appends a new user row to band 0 and, under it, one unticked child row per group in
    ''' TSF_GroupeUser, ordered by label. Band 1 rows are added right after the parent row and carry
    ''' the same User_Id of -1, so they match the parent through the User_Id relation.
    ''' </summary>
    Private Sub AddLineGroup()
        Dim sSQL As String = String.Empty
        Dim lien, mare As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim ds As DataSet
        mare = Nothing
        lien = Nothing
        ds = Nothing

        ' on construit la ligne pour l'utilisateur
        mare = grdUser.Bands(0).AddNew
        ' -1 marks a user not yet stored. InsertUser does not read this value; it takes a fresh id
        ' from NextId instead.
        mare.Cells("User_Id").Value = -1

        ' on construit les lignes pour les groupes
        sSQL = " SELECT -1 As User_Id, GroupeUser_Id, GroupeUser_Lib, false::bool As Selection "
        sSQL &= " FROM TSF_GroupeUser "
        sSQL &= " ORDER BY GroupeUser_Lib "

        ' If the group query fails, the new user row stays without child rows and is not expanded.
        If Not BDD.ExecuteSelect(sSQL, "Group", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        Else
            Try
                For Each drow As DataRow In ds.Tables("Group").Rows
                    lien = grdUser.Bands(1).AddNew
                    lien.Cells("User_Id").Value = -1
                    lien.Cells("GroupeUser_Id").Value = drow("GroupeUser_Id")
                    lien.Cells("GroupeUser_Lib").Value = drow("GroupeUser_Lib")
                    lien.Cells("Selection").Value = False
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

            ' Expanding shows the group checkboxes at once, and UpdateData pushes the pending new
            ' rows into the bound data.
            mare.Expanded = True

            grdUser.UpdateData()
        End If
    End Sub

    ''' <summary>
    ''' Reloads the whole grid. The first query fills "User". The second fills "Group" with one row
    ''' per user and group pair, so every user lists every group with a flag telling whether they
    ''' belong to it.
    ''' </summary>
    Private Sub SelectListeUser()
        Dim ds As DataSet = Nothing
        Dim sSQL As String

        Dim elretraParent, elretraChild As System.Data.DataColumn
        Dim dreParentChild As System.Data.DataRelation

        Cursor.Current = Curseur(Curseurs.Attente)

        sSQL = "SELECT User_Id, User_Nom, User_Pwd, TSF_User.Hote_Id "
        sSQL &= " FROM TSF_User "
        sSQL &= "   LEFT JOIN TSF_Hote ON TSF_User.Hote_Id = TSF_Hote.Hote_Id"
        sSQL &= " ORDER BY User_Nom "

        If Not BDD.ExecuteSelect(sSQL, "User", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        Else
            ' Every user (the alias side) is crossed with every group and that group's members.
            ' For one pair, the CASE gives -1 when a member equals the user and 0 otherwise, and
            ' Min over the grouped rows is -1 only if the user is a member. Example: group 2 has
            ' members 1 and 3. For user 3 the values are 0 and -1, so Min is -1 and the cast gives
            ' true; for user 5 both are 0, so the result is false.
            sSQL = " SELECT AliasTSF_User.User_Id As User_Id, TSF_GroupeUser.GroupeUser_Id,"
            sSQL &= " Min("
            sSQL &= " Case AliasTSF_User.User_Id"
            sSQL &= " WHEN TSF_User.User_Id THEN -1"
            sSQL &= " ELSE 0"
            sSQL &= " END)::bool"
            sSQL &= " AS Selection,"
            sSQL &= " TSF_GroupeUser.GroupeUser_Lib As GroupeUser_Lib"
            sSQL &= " FROM (TSF_GroupeUser LEFT JOIN TSF_UsersInGroupe ON TSF_GroupeUser.GroupeUser_Id = TSF_UsersInGroupe.GroupeUser_Id)"
            sSQL &= " LEFT JOIN TSF_User ON TSF_UsersInGroupe.User_Id = TSF_User.User_Id,"
            sSQL &= " (TSF_User AS AliasTSF_User LEFT JOIN TSF_UsersInGroupe AS AliasTSF_UsersInGroupe ON AliasTSF_User.User_Id = AliasTSF_UsersInGroupe.User_Id)"
            sSQL &= " LEFT JOIN TSF_GroupeUser AS AliasTSF_GroupeUser ON AliasTSF_UsersInGroupe.GroupeUser_Id = AliasTSF_GroupeUser.GroupeUser_Id"
            sSQL &= " GROUP BY AliasTSF_User.User_Id, TSF_GroupeUser.GroupeUser_Lib, TSF_GroupeUser.GroupeUser_Id"
            sSQL &= " ORDER BY AliasTSF_User.User_Id, TSF_GroupeUser.GroupeUser_Lib;"

            If Not BDD.ExecuteSelect(sSQL, "Group", ds) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            Else
                elretraParent = ds.Tables("User").Columns("User_Id")
                elretraChild = ds.Tables("Group").Columns("User_Id")
                ' The final False creates no constraints, so the relation only links parent and
                ' child rows for the grid's second band.
                dreParentChild = New System.Data.DataRelation("rel", elretraParent, elretraChild, False)

                ds.Relations.Add(dreParentChild)

                ' BeginUpdate and EndUpdate wrap the rebind and the layout changes. ModifGridUser
                ' must run after DataBind because it addresses bands and columns by key.
                grdUser.BeginUpdate()
                grdUser.DataSource = ds
                grdUser.DataBind()

                ModifGridUser()

                grdUser.EndUpdate()
            End If
        End If

        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Saves the last row of band 0 as a new user, which is where AddLineGroup appends it. It takes
    ''' the key from NextId('TSF_User'), inserts the user, then inserts one TSF_UsersInGroupe row
    ''' for each ticked group, and reloads the grid.
    ''' </summary>
    Private Sub InsertUser()
        Dim sSQL As String
        Dim dsMax As New DataSet
        Dim MaxId As Integer
        Dim mare, lien As Infragistics.Win.UltraWinGrid.UltraGridRow

        Cursor.Current = Curseur(Curseurs.Attente)

        If Not BDD.Open Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Normal)
            Exit Sub
        End If

        If Not BDD.ExecuteStoredProcedure("SELECT NextId('TSF_User')", dsMax, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Normal)
            Exit Sub
        End If
        ' The first cell of the first result row is the new id, and it is used in both the user
        ' insert and the link inserts.
        MaxId = dsMax.Tables(0).Rows(0).Item(0)

        mare = grdUser.Rows(grdUser.Rows.Count - 1)

        sSQL = "INSERT INTO TSF_User "
        sSQL &= "(User_Id, User_Nom, User_Pwd, Hote_Id) "
        sSQL &= "VALUES ("
        sSQL &= MaxId & ", "
        sSQL &= ToTxtBDD(mare.Cells("User_Nom").Text) & ", "
        sSQL &= ToTxtBDD(mare.Cells("User_Pwd").Value) & ","
        ' A null host is written as the SQL literal null; any other value is concatenated as it
        ' is.
        sSQL &= IIf(IsDBNull(mare.Cells("Hote_Id").Value), "null", mare.Cells("Hote_Id").Value)
        sSQL &= ")"

        If Not BDD.ExecuteInsert(sSQL, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Normal)
            Exit Sub
        End If

        'alimentation de la table de liaison
        For Each lien In mare.ChildBands(0).Rows
            ' Only ticked groups are linked, so unticked child rows produce no SQL.
            If CBool(lien.Cells("Selection").Value) Then

                sSQL = " INSERT INTO TSF_UsersInGroupe "
                sSQL &= " (User_Id, GroupeUser_Id) "
                sSQL &= " VALUES ("
                sSQL &= MaxId & ", "
                sSQL &= lien.Cells("GroupeUser_Id").Text & ")"

                If Not BDD.ExecuteInsert(sSQL, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                    Cursor.Current = Curseur(Curseurs.Normal)
                    Exit Sub
                End If
            End If
        Next

        If Not BDD.Close Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            Exit Sub
        End If

        ' The reload replaces the -1 rows with the stored user and its real id.
        SelectListeUser()

        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Rewrites all memberships in one transaction. It deletes every TSF_UsersInGroupe row, updates
    ''' the user rows whose data changed, then reinserts a link for each ticked group of every user
    ''' row, changed or not. Because the delete has no WHERE, the reinsert loop has to cover every
    ''' user, or that user's memberships are lost.
    ''' </summary>
    Private Sub UpdateUser()
        Dim sSQL As String
        Dim mare, lien As Infragistics.Win.UltraWinGrid.UltraGridRow

        Cursor.Current = Curseur(Curseurs.Attente)

        If Not BDD.Open Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Normal)
            Exit Sub
        End If

        If Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Normal)
            Exit Sub
        End If

        sSQL = " DELETE "
        sSQL &= " FROM TSF_UsersInGroupe "
        If Not BDD.ExecuteDelete(sSQL, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Normal)
            Exit Sub
        End If

        For Each mare In grdUser.Rows
            ' DataChanged limits the UPDATE to edited rows; the membership loop below runs for
            ' every row regardless.
            If mare.DataChanged Then
                sSQL = "UPDATE TSF_User "
                sSQL &= " SET "
                sSQL &= " User_Nom = " & ToTxtBDD(mare.Cells("User_Nom").Text) & ", "
                sSQL &= " User_Pwd = " & ToTxtBDD(mare.Cells("User_Pwd").Value) & ", "
                sSQL &= " Hote_Id = " & IIf(IsDBNull(mare.Cells("Hote_Id").Value), "null", mare.Cells("Hote_Id").Value)

                sSQL &= " WHERE User_Id = " & mare.Cells("User_Id").Text & " "

                If Not BDD.ExecuteUpdate(sSQL, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                    Cursor.Current = Curseur(Curseurs.Normal)
                    Exit Sub
                End If
            End If

            'alimentation de la table de liaison
            For Each lien In mare.ChildBands(0).Rows
                If CBool(lien.Cells("Selection").Value) Then

                    sSQL = "INSERT INTO TSF_UsersInGroupe "
                    sSQL &= "(GroupeUser_Id, User_Id) "
                    sSQL &= "VALUES ("
                    sSQL &= lien.Cells("GroupeUser_Id").Value & ", "
                    ' The link uses the child row's own User_Id, which SelectListeUser filled with
                    ' the parent's id.
                    sSQL &= lien.Cells("User_Id").Value
                    sSQL &= ")"

                    If Not BDD.ExecuteInsert(sSQL, False) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                        Cursor.Current = Curseur(Curseurs.Normal)
                        Exit Sub
                    End If
                End If
            Next
        Next

        ' The commit is reached only after the delete, every update and every insert have
        ' succeeded.
        If Not BDD.CommitTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Normal)
            Exit Sub
        End If

        If Not BDD.Close Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Normal)
            Exit Sub
        End If

        SelectListeUser()

        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Removes the first selected user: its link rows first, then the user row, in one transaction.
    ''' It then reloads the grid between ActiveRowSave and ActiveRowRestaure, and it needs at least
    ''' one selected row.
    ''' </summary>
    Private Sub DeleteUser()
        Dim sSQL As String

        Cursor.Current = Curseur(Curseurs.Attente)

        If Not BDD.Open Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            Exit Sub
        End If

        If Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            Exit Sub
        End If

        ' On supprime l'utilisateur de toutes les tables
        sSQL = "DELETE "
        ' The link rows are removed before the user row, so no TSF_UsersInGroupe row is left
        ' pointing at the removed User_Id.
        sSQL &= "FROM TSF_UsersInGroupe "
        sSQL &= "WHERE User_Id = " & grdUser.Selected.Rows(0).Cells("User_Id").Text & " "
        If Not BDD.ExecuteDelete(sSQL, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Normal)
            Exit Sub
        End If

        sSQL = "DELETE "
        sSQL &= "FROM TSF_User "
        sSQL &= "WHERE User_Id = " & grdUser.Selected.Rows(0).Cells("User_Id").Text & " "
        If Not BDD.ExecuteDelete(sSQL, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Normal)
            Exit Sub
        End If

        If Not BDD.CommitTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            Exit Sub
        End If

        If Not BDD.Close Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            Exit Sub
        End If

        grdUser.ActiveRowSave()
        SelectListeUser()
        grdUser.ActiveRowRestaure()

        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Lays out the grid after each bind made by SelectListeUser: column captions, fixed widths and
    ''' lengths, hidden key columns, the masked password editor and the host drop-down.
    ''' </summary>
    Private Sub ModifGridUser()
        'Déclaration des objects
        Dim ColGrid As Infragistics.Win.UltraWinGrid.UltraGridColumn
        Dim BandMare, BandLien As Infragistics.Win.UltraWinGrid.UltraGridBand

        ColGrid = Nothing
        BandMare = Nothing
        BandLien = Nothing

        'Libellés des colonnes du grid
        For Each BandMare In grdUser.Bands
            For Each ColGrid In BandMare.Columns
                ' The resource key is Me.Name, a dot and the column key, so every column of both
                ' bands is looked up the same way.
                ColGrid.Header.Caption = rmLibelle.GetObject(Me.Name & "." & ColGrid.Key)
            Next
        Next

        BandMare = grdUser.Bands(0)
        BandLien = grdUser.Bands(1)

        ' These two captions are set after the loop so they replace the values from the resources.
        BandMare.Columns("Hote_Id").Header.Caption = "Nom Prénom associé"
        BandLien.Columns("Selection").Header.Caption = String.Empty

        ' A separate text editor with PasswordChar masks User_Pwd on screen. The MaxLength values
        ' limit entry to 20 characters for the name and 15 for the password.
        Dim rm As New Infragistics.Win.UltraWinEditors.UltraTextEditor

        rm.PasswordChar = "*"
        BandMare.Columns("User_Pwd").EditorControl = rm
        BandMare.Columns("User_Nom").MaxLength = 20
        BandMare.Columns("User_Pwd").MaxLength = 15

        BandMare.Columns("User_Id").Hidden = True
        BandLien.Columns("User_Id").Hidden = True
        BandLien.Columns("GroupeUser_Id").Hidden = True

        BandMare.Columns("User_Nom").Width = 150
        BandMare.Columns("User_Pwd").Width = 100
        BandLien.Columns("Selection").Width = 30

        ' Group labels are read-only, so the Selection checkbox is the only editable cell in band
        ' 1.
        BandLien.Columns("GroupeUser_Lib").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

        grdUser.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        BandLien.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Synchronized
        BandLien.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False

        'Liste de sélection de l'hote
        BandMare.Columns("Hote_Id").Nullable = Infragistics.Win.UltraWinGrid.Nullable.Nothing
        ' Hote_Id becomes a drop-down list filled by SelectListeHote, whose empty entry with a
        ' null id lets a user have no host.
        BandMare.Columns("Hote_Id").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        BandMare.Columns("Hote_Id").ValueList = SelectListeHote()
        BandMare.Columns("Hote_Id").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
    End Sub

    ''' <summary>
    ''' Checks every user row before saving and stops at the first problem, returning False. A row
    ''' fails if the name is blank, if a later row has the same name ignoring case and surrounding
    ''' spaces, or if it shares a non-null host with another row. It also fails if it has no ticked
    ''' group. Comparing each row only with later rows still covers every pair once.
    ''' </summary>
    Private Function IsSaisieValideUser() As Boolean
        Dim user, autres As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim i As Integer
        user = Nothing
        i = 0
        Dim cellisValid As Boolean = False

        Cursor.Current = Curseur(Curseurs.Attente)

        For Each user In grdUser.Rows

            cellisValid = False

            If user.Cells("User_Nom").Text.Trim = String.Empty Then
                grdUser.CellFocus(user.Index, "User_Nom")
                Return (False)
            End If

            For i = user.Index + 1 To grdUser.Rows.Count - 1
                If user.Cells("User_Nom").Text.ToUpper.Trim = grdUser.Rows(i).Cells("User_Nom").Text.ToUpper.Trim Then
                    Cursor.Current = Curseur(Curseurs.Normal)
                    MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxExisteUser"), Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning)
                    user.Activate()
                    Return (False)
                End If

                ' Null hosts are skipped, so any number of users may have no host.
                If Not IsDBNull(user.Cells("Hote_Id").Value) AndAlso Not IsDBNull(grdUser.Rows(i).Cells("Hote_Id").Value) Then
                    If user.Cells("Hote_Id").Value = grdUser.Rows(i).Cells("Hote_Id").Value Then
                        grdUser.CellFocus(user.Cells("Hote_Id"), "Cette personne possède déjà un compte")
                        Return (False)
                    End If
                End If
            Next

            For Each autres In user.ChildBands(0).Rows
                If CBool(autres.Cells("Selection").Value) Then

                    cellisValid = True

                    ' Only the first ticked child row is tested, because Exit For follows.
                    ' Example: user 1 with groups 1 and 4 ticked passes only if group 1 comes
                    ' first, and the order comes from the label sorting of the group rows.
                    If user.Cells("User_Id").Value = 1 AndAlso autres.Cells("GroupeUser_Id").Value <> 1 Then
                        ' l'utilisateur 'administrateur' doit faire partie du groupe 'administrateur'
                        Cursor.Current = Curseur(Curseurs.Normal)
                        MessageBox.Show("L'utilisateur '" & user.Cells("User_Nom").Text & "' doit appartenir au groupe 'Administrateur'", Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning)
                        Return (False)
                    End If

                    Exit For

                End If

            Next

            ' cellisValid is reset for each user, so a user with no ticked group fails even when
            ' the other users pass.
            If Not cellisValid Then
                grdUser.CellFocus(user.Cells("User_Nom"), "L'utilisateur doit appartenir à au moins 1 groupe")
                Return (False)
            End If

        Next

        Cursor.Current = Curseur(Curseurs.Normal)
        Return (True)

    End Function

    ''' <summary>
    ''' Builds the host drop-down. It lists hosts with Hote_Elecom = 1 that are not deleted, hidden
    ''' or blocked, shown as name and first name joined by a space. A UNION adds a blank entry with
    ''' a null id, and sorting on NomPrenom places the empty string first. The list itself is built
    ''' by RempliValueList from the same SQL text, and Nothing is returned when the query fails.
    ''' </summary>
    Private Function SelectListeHote() As Infragistics.Win.ValueList
        Dim sSQL As String
        Dim dsSource As New DataSet

        Cursor.Current = Curseur(Curseurs.Attente)

        sSQL = " SELECT (Hote_Elenom || ' ' || Hote_Elepre) AS NomPrenom, Hote_Id"
        sSQL &= " FROM TSF_Hote"
        sSQL &= " WHERE Hote_Elecom = " & 1
        sSQL &= "   AND Hote_Supprime = False "
        sSQL &= "   AND Hote_Cache = False "
        sSQL &= "   AND Hote_Fiche_Bloque = False "

        'ajout de la ligne vide
        sSQL &= " UNION"
        sSQL &= " SELECT '' AS NomPrenom, null As Hote_Id"
        sSQL &= " ORDER BY NomPrenom"

        If Not BDD.ExecuteSelect(sSQL, "Hote", dsSource) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        Else
            Return VELRELIA.Global.Controls.RempliValueList(sSQL, "Hote_Id", "NomPrenom")
        End If

        Cursor.Current = Curseur(Curseurs.Normal)
        Return Nothing
    End Function

    ''' <summary>
    ''' Hides the form and sets the "Groupe" tab's Tag to True, then selects that tab before
    ''' ChargeTabUser loads it. ResetTab then clears the tab flags, and the form is shown and
    ''' focused again.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()

        'Affichage au chargement de la feuille
        Me.Visible = False

        '1) deverouillage du top de l'onglet Groupe
        tabUser.Tabs("Groupe").Tag = True
        tabUser.Tabs("Groupe").Selected = True

        '2)Chargement de l'onglet affiché
        ChargeTabUser()

        '3)Remise a zéro des tops à la fermeture d'un onglet
        ResetTab()

        '4)visible et focus
        Me.Visible = True
        Me.Focus()
    End Sub

    ''' <summary>
    ''' Gestion d'une erreur de saisie dans le grid des utilisateurs.
    ''' </summary>
    Private Sub grdUser_CellDataError(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellDataErrorEventArgs) Handles grdUser.CellDataError

        ' On invalid input the cell is cleared to DBNull rather than restored and no error event
        ' is raised. Edit mode ends and focus moves to BoutonsUser. Any exception in this handler
        ' is caught and ignored.
        Try
            'En cas d'erreur de saisie, on vide la cellule et on sort du mode d'édition
            e.RaiseErrorEvent = False
            e.RestoreOriginalValue = False

            grdUser.ActiveCell.Value = System.DBNull.Value
            e.StayInEditMode = False
            BoutonsUser.Focus()

        Catch ex As System.Exception
        End Try

    End Sub

End Class
