' Manages the grid of cover limits, where each row holds a limit per weekday, a meal usage, an
' application and an integer in which the application's terminals are stored as bits.
' ModifGridLimiteCouvert formats the grid, adds one unbound column per terminal and fills it from
' the hidden LimiteCouvert_Borne value. IsSaisieValideLimiteCouvert checks the rows for required
' fields and overlapping duplicates. InsertLimiteCouvert, UpdateLimiteCouvert and
' DeleteLimiteCouvert then write to TSF_LimiteCouvert through Variables.BDD, and after a
' successful write each one reloads the grid with SelectLimiteCouvert. The last methods refresh
' the form and switch between its tabs.
Imports System.Data.SqlClient

Imports VELRELIA.Affichage
Imports VELRELIA.DateTime
Imports VELRELIA.Global
Imports VELRELIA.Database
Imports VELRELIA.Conversion

Partial Public Class frmSelf
    Inherits VELRELIA.Forms.FormTS

#Region " -- GRID LIMITE DE COUVERT --"
    '=== Mise en forme de la grille ===
    Private Sub ModifGridLimiteCouvert()
        'Déclaration des variables
        Dim bndBande As Infragistics.Win.UltraWinGrid.UltraGridBand
        ' clnColonne is the loop variable for the header captions. intInd1 and intInd2 are reused
        ' later as the row index and the terminal index.
        Dim clnColonne As Infragistics.Win.UltraWinGrid.UltraGridColumn
        Dim intInd1 As Int32 = 0
        Dim intInd2 As Int32 = 0
        Dim intIdentite As Int32
        Dim strNomBorn As String = ""

        '-- Récupération de la bande --
        bndBande = grdLimiteCouvert.Bands(0)

        '--
        '== Entête ==
        '--
        With bndBande.Override
            '-- Pas de tris --
            .HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.Select

            'Permet de ne plus surlignée toute la ligne sauf la première colonne
            .SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None

        End With

        '-- En-têtes de colonnes --
        For Each clnColonne In bndBande.Columns
            ' Each caption is read from the label resources under the form name plus the column
            ' key. For example, a form named frmSelf looks up "frmSelf.LimiteCouvert_Lun".
            clnColonne.Header.Caption = rmLibelle.GetString(Me.Name & "." & clnColonne.Key)
        Next

        '-- Modification des chaînes de caractèresdépendante --
        bndBande.Columns.Item("LimiteCouvert_Lun").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Integer
        ' The seven weekday columns get identical settings: integer style, centred text, width 50,
        ' buttons on the active cell and a 0 to 9999 range. Because of this, every day's limit is
        ' entered the same way.
        bndBande.Columns.Item("LimiteCouvert_Mar").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Integer
        bndBande.Columns.Item("LimiteCouvert_Mer").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Integer
        bndBande.Columns.Item("LimiteCouvert_Jeu").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Integer
        bndBande.Columns.Item("LimiteCouvert_Ven").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Integer
        bndBande.Columns.Item("LimiteCouvert_Sam").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Integer
        bndBande.Columns.Item("LimiteCouvert_Dim").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Integer
        bndBande.Columns.Item("LimiteCouvert_Lun").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
        bndBande.Columns.Item("LimiteCouvert_Mar").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
        bndBande.Columns.Item("LimiteCouvert_Mer").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
        bndBande.Columns.Item("LimiteCouvert_Jeu").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
        bndBande.Columns.Item("LimiteCouvert_Ven").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
        bndBande.Columns.Item("LimiteCouvert_Sam").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
        bndBande.Columns.Item("LimiteCouvert_Dim").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center

        '-- Préférence pour la largeur des colonnes --
        bndBande.Columns.Item("LimiteCouvert_Lun").Width = 50
        bndBande.Columns.Item("LimiteCouvert_Mar").Width = 50
        bndBande.Columns.Item("LimiteCouvert_Mer").Width = 50
        bndBande.Columns.Item("LimiteCouvert_Jeu").Width = 50
        bndBande.Columns.Item("LimiteCouvert_Ven").Width = 50
        bndBande.Columns.Item("LimiteCouvert_Sam").Width = 50
        bndBande.Columns.Item("LimiteCouvert_Dim").Width = 50
        bndBande.Columns.Item("LimiteCouvert_Usage").Width = 120
        bndBande.Columns.Item("Appli_Id").Width = 80

        With bndBande
            ' With OnCellActivate, the editor buttons appear only on the cell being edited, not on
            ' every cell of the column.
            .Columns.Item("LimiteCouvert_Lun").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
            .Columns.Item("LimiteCouvert_Mar").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
            .Columns.Item("LimiteCouvert_Mer").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
            .Columns.Item("LimiteCouvert_Jeu").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
            .Columns.Item("LimiteCouvert_Ven").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
            .Columns.Item("LimiteCouvert_Sam").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
            .Columns.Item("LimiteCouvert_Dim").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

            ' MaxValue and MinValue limit what the editor accepts to 0..9999 per day. Validation
            ' still rejects a row whose seven days are all 0.
            .Columns.Item("LimiteCouvert_Lun").MaxValue = 9999
            .Columns.Item("LimiteCouvert_Mar").MaxValue = 9999
            .Columns.Item("LimiteCouvert_Mer").MaxValue = 9999
            .Columns.Item("LimiteCouvert_Jeu").MaxValue = 9999
            .Columns.Item("LimiteCouvert_Ven").MaxValue = 9999
            .Columns.Item("LimiteCouvert_Sam").MaxValue = 9999
            .Columns.Item("LimiteCouvert_Dim").MaxValue = 9999
            .Columns.Item("LimiteCouvert_Lun").MinValue = 0
            .Columns.Item("LimiteCouvert_Mar").MinValue = 0
            .Columns.Item("LimiteCouvert_Mer").MinValue = 0
            .Columns.Item("LimiteCouvert_Jeu").MinValue = 0
            .Columns.Item("LimiteCouvert_Ven").MinValue = 0
            .Columns.Item("LimiteCouvert_Sam").MinValue = 0
            .Columns.Item("LimiteCouvert_Dim").MinValue = 0
            'Cache les colonnes qui vont permettre de créer les boucles
            .Columns.Item("LimiteCouvert_Id").Hidden = True
            ' LimiteCouvert_Borne holds the terminal bits. It stays hidden and is shown instead as
            ' the Bornes1..BornesN columns added below.
            .Columns.Item("LimiteCouvert_Borne").Hidden = True
            'ValueList pour AppliId et repas
            .Columns.Item("LimiteCouvert_Usage").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
            .Columns.Item("LimiteCouvert_Usage").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
            ' Appli_Id uses one drop-down list for the whole column. LimiteCouvert_Usage gets its
            ' list per row in the filling loop, depending on that row's application.
            .Columns.Item("Appli_Id").ValueList = Clone(Variables.ListAppliReservation)
            .Columns.Item("Appli_Id").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
            .Columns.Item("Appli_Id").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate


            ' The label is limited to 50 characters. ToTxtBDD formats it when the row is written
            ' to the table.
            .Columns.Item("LimiteCouvert_Lib").MaxLength = 50

        End With
        ' Removing the unbound columns first means that running this method again rebuilds the
        ' Bornes columns instead of adding a second set.
        bndBande.Columns.ClearUnbound()

        'Récupère le nombre de borne maximum et créer le bon nombre de colonne
        Dim intNbrBorneMax As Integer = 0
        ' GetNbBorneMax gives the highest terminal count across the applications. For example, 3
        ' adds Bornes1, Bornes2 and Bornes3, captioned B1, B2 and B3, while 0 adds no terminal
        ' column.
        intNbrBorneMax = GetNbBorneMax(Variables.ListAppliReservation)
        If intNbrBorneMax > 0 Then
            With bndBande
                For intInd1 = 1 To intNbrBorneMax
                    Dim strNom As String = "Bornes" & intInd1.ToString
                    strNomBorn = "B" & intInd1.ToString
                    .Columns.Add(strNom, strNomBorn)
                    ' The terminal columns are typed String and kept 30 wide, which is just enough
                    ' for their short captions.
                    .Columns(strNom).DataType = GetType(System.String)
                    .Columns(strNom).Width = 30
                Next
            End With
        End If

        'Remplissage des colonnes des bornes
        For intInd1 = 0 To grdLimiteCouvert.Rows.Count - 1
            'Si on a besoin d'une boucle de création de nouvelle colonne
            If intNbrBorneMax > 0 Then
                ' For terminal n, column Bornes n receives IsBitTrue of the row's hidden
                ' LimiteCouvert_Borne value and n. Each column therefore mirrors one bit of that
                ' value.
                For intInd2 = 1 To intNbrBorneMax
                    Dim strNom As String = "Bornes" & intInd2.ToString
                    grdLimiteCouvert.Rows(intInd1).Cells(strNom).Value = _
                            IsBitTrue( _
                                    grdLimiteCouvert.Rows(intInd1).Cells("LimiteCouvert_Borne").Value, _
                                    intInd2)
                Next
            End If
            'Affichage ou non des bornes
            intIdentite = SiDbNull(grdLimiteCouvert.Rows(intInd1).Cells("Appli_Id").Value, RetourDbNull.Valeur0)

            'gestion des usages en fonction de l'appli_id
            grdLimiteCouvert.Rows(intInd1).Cells("LimiteCouvert_Usage").ValueList = ListeUsage(intIdentite)
            ' When the row has no application, SiDbNull turns the empty Appli_Id into 0.
            ' ListeUsage and AfficheBornes then get that 0 when choosing the meal list and the
            ' terminal display for the row. After the loop, UpdateData pushes the filled cells to
            ' the data source.
            AfficheBornes(intIdentite, grdLimiteCouvert.Rows(intInd1))
        Next
        '-- Validation des changements --
        grdLimiteCouvert.UpdateData()

    End Sub

    '=== Supression d'une ligne de la table ===
    Private Sub DeleteLimiteCouvert()
        ' The Id is read from the first selected row. At least one row must therefore be selected
        ' when this runs.
        Dim strSql As String


        ' The hourglass cursor is set back to normal on every exit, both after an error and at the
        ' end.
        System.Windows.Forms.Cursor.Current = Affichage.Curseur(Curseurs.Sablier)

        strSql = " DELETE "
        strSql &= " FROM TSF_LimiteCouvert "
        strSql &= " WHERE LimiteCouvert_Id = " & grdLimiteCouvert.Selected.Rows(0).Cells("LimiteCouvert_Id").Text

        ' When the delete fails, the database message is shown and the grid is not reloaded.
        If Not Variables.BDD.ExecuteDelete(strSql) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            System.Windows.Forms.Cursor.Current = Affichage.Curseur(Curseurs.Normal)
            Exit Sub
        End If

        ' Reloading from the table makes the grid match the database after the delete.
        SelectLimiteCouvert()

        System.Windows.Forms.Cursor.Current = Affichage.Curseur(Curseurs.Normal)

    End Sub

    '=== Insertion d'une ligne dans la table ===
    Private Sub InsertLimiteCouvert()
        ' Only the last grid row is read, so a new row has to be at the end of the grid when this
        ' runs.
        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow = _
                grdLimiteCouvert.Rows(grdLimiteCouvert.Rows.Count - 1)
        Dim strSql As String

        System.Windows.Forms.Cursor.Current = Affichage.Curseur(Curseurs.Sablier)

        strSql = " INSERT INTO TSF_LimiteCouvert ("

        strSql &= " LimiteCouvert_Id, LimiteCouvert_Lun, LimiteCouvert_Mar,"
        strSql &= " LimiteCouvert_Mer, LimiteCouvert_Jeu, LimiteCouvert_Ven, LimiteCouvert_Sam,"
        strSql &= " LimiteCouvert_Dim, LimiteCouvert_Usage, LimiteCouvert_Borne, Appli_Id,"
        strSql &= " LimiteCouvert_Lib"

        strSql &= " ) VALUES ( "

        ' The new Id comes from NextId('TSF_LimiteCouvert') inside the SQL statement, not from the
        ' grid.
        strSql &= " NextId('TSF_LimiteCouvert'),"


        'Valeurs à récupérer de la grille
        strSql &= SiDbNull(Row.Cells("LimiteCouvert_Lun").Value, RetourDbNull.Valeur0) & ","
        ' Empty day cells become 0 through SiDbNull. For example, a row with only Monday at 12
        ' gives the values 12,0,0,0,0,0,0.
        strSql &= SiDbNull(Row.Cells("LimiteCouvert_Mar").Value, RetourDbNull.Valeur0) & ","
        strSql &= SiDbNull(Row.Cells("LimiteCouvert_Mer").Value, RetourDbNull.Valeur0) & ","
        strSql &= SiDbNull(Row.Cells("LimiteCouvert_Jeu").Value, RetourDbNull.Valeur0) & ","
        strSql &= SiDbNull(Row.Cells("LimiteCouvert_Ven").Value, RetourDbNull.Valeur0) & ","
        strSql &= SiDbNull(Row.Cells("LimiteCouvert_Sam").Value, RetourDbNull.Valeur0) & ","
        strSql &= SiDbNull(Row.Cells("LimiteCouvert_Dim").Value, RetourDbNull.Valeur0) & ","
        ' Usage and Appli_Id are concatenated without a DbNull fallback.
        ' IsSaisieValideLimiteCouvert requires both cells to be filled before saving.
        strSql &= Row.Cells("LimiteCouvert_Usage").Value & ","

        ' GetBornes turns the row's terminal columns for its application into the integer stored
        ' in LimiteCouvert_Borne. This is the same value IsBitTrue reads bit by bit when the grid
        ' is formatted.
        strSql &= GetBornes(Row, Row.Cells("Appli_Id").Value) & ","
        strSql &= Row.Cells("Appli_Id").Value & ","
        ' The label is the last value, so it is the only one not followed by a comma before the
        ' closing parenthesis.
        strSql &= ToTxtBDD(Row.Cells("LimiteCouvert_Lib").Text)


        '-- Fin de la requête
        strSql &= ")"

        ' On failure, the message is shown and the method exits without reloading the grid.
        If Not Variables.BDD.ExecuteInsert(strSql) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            System.Windows.Forms.Cursor.Current = Affichage.Curseur(Curseurs.Normal)
            Exit Sub
        End If

        SelectLimiteCouvert()

        System.Windows.Forms.Cursor.Current = Affichage.Curseur(Curseurs.Normal)

    End Sub

    '=== Mise à jour de la table ===
    Private Sub UpdateLimiteCouvert()
        ' Every changed row is sent as its own UPDATE inside a single transaction opened on
        ' Variables.BDD.
        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim strSql As String = ""

        System.Windows.Forms.Cursor.Current = Affichage.Curseur(Curseurs.Sablier) 'Mise en place d'un pointeur sablier

        ' Open and BeginTransaction must both succeed before any UPDATE runs. If either fails, the
        ' method stops before touching any row.
        If Not Variables.BDD.Open Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            System.Windows.Forms.Cursor.Current = Affichage.Curseur(Curseurs.Normal)
            Exit Sub
        End If

        If Not Variables.BDD.BeginTransaction Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            System.Windows.Forms.Cursor.Current = Affichage.Curseur(Curseurs.Normal)
            Exit Sub
        End If

        '-- Boucle sur l'ensemble des lignes de la grille --
        For Each Row In grdLimiteCouvert.Rows

            '-- Si la ligne a été modifiée --
            If Row.DataChanged Then

                '-- Début de la requête de mise à jour de la ligne --
                strSql = "UPDATE TSF_LimiteCouvert SET"
                ' Only rows with DataChanged produce an UPDATE. When no row has changed, the
                ' transaction is still committed, with nothing in it. vbTab acts as the whitespace
                ' between SET and each assignment.
                strSql &= vbTab & "LimiteCouvert_Lun = " & SiDbNull(Row.Cells("LimiteCouvert_Lun").Value, RetourDbNull.Valeur0) & ","
                strSql &= vbTab & "LimiteCouvert_Mar = " & SiDbNull(Row.Cells("LimiteCouvert_Mar").Value, RetourDbNull.Valeur0) & ","
                strSql &= vbTab & "LimiteCouvert_Mer = " & SiDbNull(Row.Cells("LimiteCouvert_Mer").Value, RetourDbNull.Valeur0) & ","
                strSql &= vbTab & "LimiteCouvert_Jeu = " & SiDbNull(Row.Cells("LimiteCouvert_Jeu").Value, RetourDbNull.Valeur0) & ","
                strSql &= vbTab & "LimiteCouvert_Ven = " & SiDbNull(Row.Cells("LimiteCouvert_Ven").Value, RetourDbNull.Valeur0) & ","
                strSql &= vbTab & "LimiteCouvert_Sam = " & SiDbNull(Row.Cells("LimiteCouvert_Sam").Value, RetourDbNull.Valeur0) & ","
                strSql &= vbTab & "LimiteCouvert_Dim = " & SiDbNull(Row.Cells("LimiteCouvert_Dim").Value, RetourDbNull.Valeur0) & ","
                strSql &= vbTab & "LimiteCouvert_Usage = " & Row.Cells("LimiteCouvert_Usage").Value & ","
                ' Appli_Id is written together with the terminal value computed for that same
                ' application on the next line.
                strSql &= vbTab & "Appli_Id = " & Row.Cells("Appli_Id").Value & ","

                strSql &= vbTab & "LimiteCouvert_Borne = " & GetBornes(Row, Row.Cells("Appli_Id").Value) & ","
                strSql &= vbTab & "LimiteCouvert_Lib = " & ToTxtBDD(Row.Cells("LimiteCouvert_Lib").Text)

                '-- Fin de la requête --
                strSql &= " WHERE LimiteCouvert_Id = " & Row.Cells("LimiteCouvert_id").Text

                '-- Exécution de la requête --
                If Not Variables.BDD.ExecuteUpdate(strSql, False) Then
                    ' When an UPDATE fails, the method exits before CommitTransaction and Close,
                    ' so this pass commits nothing here.
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    System.Windows.Forms.Cursor.Current = Affichage.Curseur(Curseurs.Normal)
                    Exit Sub
                End If
            End If
        Next

        ' If the commit fails, the error is shown and both Close and the reload are skipped. On
        ' success, the connection is closed first and the grid is then reloaded.
        If Not Variables.BDD.CommitTransaction Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If Not Variables.BDD.Close Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                System.Windows.Forms.Cursor.Current = Affichage.Curseur(Curseurs.Normal)
                Exit Sub
            End If

            SelectLimiteCouvert()
        End If

        System.Windows.Forms.Cursor.Current = Affichage.Curseur(Curseurs.Normal)

    End Sub

    '=== Gestion de la validation d'une saisie ===
    Private Function IsSaisieValideLimiteCouvert() As Boolean
        ' Checks the rows one after another and stops at the first problem. It puts the focus on
        ' the faulty cell with a message and returns False.
        Dim intInd1 As Int32 = 0
        Dim intAppliId As Int32
        Dim intBornes As Int32
        Dim usagLimiteCouvert As Usage
        Dim intInd2 As Int32 = 0
        Dim Appli_Id As Int32
        Dim intUsage As Int32
        Dim intBornesLigne As Int32


        For intInd1 = 0 To grdLimiteCouvert.Rows.Count - 1
            'Test si les valeurs sont saisies
            With grdLimiteCouvert.Rows(intInd1)
                ' The meal and the application are required, and are tested in that order on each
                ' row.
                If .Cells("LimiteCouvert_Usage").Text = "" Then
                    grdLimiteCouvert.CellFocus(intInd1, "LimiteCouvert_Usage", False, "Indiquez le repas concerné")
                    Return False
                End If

                If .Cells("Appli_Id").Text = "" Then
                    grdLimiteCouvert.CellFocus(intInd1, "Appli_Id", False, "Indiquez sur quelle application sera affecté la limitation de couvert")
                    Return False
                End If

                ' A row is rejected when all seven days are 0 or empty. A single non-zero day is
                ' enough to pass.
                If SiDbNull(.Cells("LimiteCouvert_Lun").Value, RetourDbNull.Valeur0) = 0 _
                        AndAlso _
                        SiDbNull(.Cells("LimiteCouvert_Mar").Value, RetourDbNull.Valeur0) = 0 _
                        AndAlso _
                        SiDbNull(.Cells("LimiteCouvert_Mer").Value, RetourDbNull.Valeur0) = 0 _
                        AndAlso _
                        SiDbNull(.Cells("LimiteCouvert_Jeu").Value, RetourDbNull.Valeur0) = 0 _
                        AndAlso _
                        SiDbNull(.Cells("LimiteCouvert_Ven").Value, RetourDbNull.Valeur0) = 0 _
                        AndAlso _
                        SiDbNull(.Cells("LimiteCouvert_Sam").Value, RetourDbNull.Valeur0) = 0 _
                        AndAlso _
                        SiDbNull(.Cells("LimiteCouvert_Dim").Value, RetourDbNull.Valeur0) = 0 Then
                    grdLimiteCouvert.CellFocus(intInd1, "LimiteCouvert_Lun", False, "Une valeur doit être saisie")
                    Return False
                End If

                '--Test de l'existance d'une ligne déjà configuré
                Try
                    'récupératin des valeurs à controler
                    usagLimiteCouvert = .Cells("LimiteCouvert_Usage").Value
                    ' These values come from the current row and are compared only with the rows
                    ' below it. Each pair of rows is therefore checked once.
                    Appli_Id = .Cells("Appli_Id").Value
                    intBornes = GetBornes(grdLimiteCouvert.Rows(intInd1), Appli_Id)

                    'Boucle tant que l'on à pas tout contrôlé
                    For intInd2 = intInd1 + 1 To grdLimiteCouvert.Rows.Count - 1
                        'récupère les valeurs à comparer sur la boucle
                        intAppliId = SiDbNull(grdLimiteCouvert.Rows(intInd2).Cells("Appli_Id").Value, RetourDbNull.Valeur0)
                        ' Empty application or meal cells in a later row become 0 through
                        ' SiDbNull, which lets them be caught just below.
                        intUsage = SiDbNull(grdLimiteCouvert.Rows(intInd2).Cells("LimiteCouvert_Usage").Value, RetourDbNull.Valeur0)
                        intBornesLigne = GetBornes(grdLimiteCouvert.Rows(intInd2), intAppliId)

                        '-- teste si la ligne n'est pas vide--
                        If intAppliId = 0 Then
                            ' A later row with a missing application or meal is reported now,
                            ' before its own turn. Exit Function leaves the Boolean default,
                            ' False, as the result.
                            grdLimiteCouvert.CellFocus(intInd2, "Appli_Id", False, "Indiquez sur quelle application sera affecté la limitation de couvert")
                            Exit Function
                        End If

                        If intUsage = 0 Then
                            grdLimiteCouvert.CellFocus(intInd2, "LimiteCouvert_Usage", False, "Indiquez le repas concerné")
                            Exit Function
                        End If

                        'Teste s'il existe une autre ligne avec la même config
                        If intUsage = usagLimiteCouvert _
                        AndAlso intAppliId = Appli_Id _
                        AndAlso (intBornesLigne And intBornes) <> 0 Then
                            ' Two rows conflict when they have the same meal and application and
                            ' share at least one terminal bit. For example, 3 And 6 = 2 is a
                            ' conflict, while 1 And 6 = 0 is not. It is the current row that is
                            ' activated and selected before the warning.
                            .Activate()
                            .Selected = True
                            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxExisteLimiteCouvert"), _
                                    Application.ProductName, _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Warning)
                            Return False
                        End If
                    Next

                Catch ex As Exception
                    ' An exception while comparing, such as a cell value that does not convert, is
                    ' displayed. The check then moves on to the next row instead of returning
                    ' False.
                    MessageBox.Show(ex.Message)
                End Try
            End With


        Next
        ' Reaching this point means every row passed the field checks and the duplicate checks.
        Return True
    End Function

#End Region


    Public Overrides Sub Actualiser()
        ' _Actualise stays True while ChargeTabSelf runs, so any code reading it during the reload
        ' sees a refresh in progress. It is reset afterwards.
        _Actualise = True
        ChargeTabSelf()
        _Actualise = False
    End Sub

    '-- Affichage de la liste des selfs --
    Public Sub AfficheConfig()
        ' The tabs are selected by their key, so the keys "Configuration", "Edition" and
        ' "Historique" must exist in tabSelf.
        tabSelf.SelectedTab = tabSelf.Tabs("Configuration")
    End Sub

    '-- Affichage de la liste des éditions --
    Public Sub AfficheEdit()
        tabSelf.SelectedTab = tabSelf.Tabs("Edition")
    End Sub

    '-- Affichage de l'historique--
    Public Sub AfficheHisto()
        ' The overload with no argument shows the history without triggering the multiple manual
        ' debit.
        AfficheHisto(False)
    End Sub
    '-- Affichage de l'historique--
    Public Sub AfficheHisto(ByVal DebitManuelMultiple As Boolean)
        ' When the history tab is already selected, setting SelectedTab again changes nothing. The
        ' page is therefore reloaded explicitly in that case.
        If tabSelf.SelectedTab Is tabSelf.Tabs("Historique") Then
            ChargeTabPageHistorique()
        Else
            tabSelf.SelectedTab = tabSelf.Tabs("Historique")
        End If

        ' With True, the multiple manual debit button is clicked by code once the history tab is
        ' shown.
        If DebitManuelMultiple Then cmdDebitManuelMultiple.PerformClick()
    End Sub
End Class
