' Maintains the benefit scale ("barème") grid of the subsidy form, and also loads the form and
' switches its tabs. ModifGridBareme lays out the grid according to the UseRevenuFiscalAuLieuDeQF
' parameter. IsSaisieValideBareme checks the rows before InsertBareme or UpdateBareme write them.
' Both writers send each row's amounts through DefinirMontantBaremePeriode for the period chosen
' in cboFiltrePeriodeTranche, then reload the grid with SelectBareme(iPeriodeTranche). Deletion
' pairs IsSupprimableBareme, which counts the rows that still use the selected scale, with
' DeleteBareme, which removes it, and both act on the first selected grid row.
Imports VELRELIA.Global
Imports VELRELIA.Affichage
Imports VELRELIA.Forms

Partial Public Class frmSubvention
    Inherits FormTS

#Region " Code généré par le Concepteur Windows Form "

#End Region

#Region " Gestion du grid (Bareme) "

    ''' <summary>
    ''' Sets up grdBareme for one of two modes. In revenu-fiscal mode, six ceiling columns (1 to 5
    ''' children, plus each extra child) are shown in a wide grid. Otherwise a single
    ''' quotient-familial column is shown in a narrow grid. Run it again whenever the parameter can
    ''' have changed, because widths, captions and hidden flags are all reassigned here.
    ''' </summary>
    Private Sub ModifGridBareme()

        Dim Col As Infragistics.Win.UltraWinGrid.UltraGridColumn
        Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim Row As Integer = 0
        Dim CleTrie As String = ""

        Band = grdBareme.Bands(0)

        ' Positionnement des libellés des colonnes
        For Each Col In Band.Columns
            ' Each caption comes from the resource key "frmAide." plus the column key. The
            ' Bareme_Plafond_1_Enfant caption is then overwritten just below according to the
            ' mode.
            Col.Header.Caption = rmLibelle_TSResto.GetString("frmAide." & Col.Key)
        Next

        If ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur Then
            Band.Columns("Bareme_Plafond_1_Enfant").Header.Caption = "Plafond pour 1 enfant"
            ' The grid width differs by 600 px between modes (881 vs 281), and both button
            ' positions shift by the same 600 px (899 vs 299, 897 vs 297). This keeps the buttons
            ' beside the grid's right edge.
            grdBareme.Width = 881
            BoutonsBareme.Location = New Point(899, BoutonsBareme.Location.Y)
            cmdRappelPeriodePrecedenteBareme.Location = New Point(897, cmdRappelPeriodePrecedenteBareme.Location.Y)
        Else
            Band.Columns("Bareme_Plafond_1_Enfant").Header.Caption = "Quotient familial (max.)"
            grdBareme.Width = 281
            BoutonsBareme.Location = New Point(299, BoutonsBareme.Location.Y)
            cmdRappelPeriodePrecedenteBareme.Location = New Point(297, cmdRappelPeriodePrecedenteBareme.Location.Y)
        End If

        Band.Columns("Bareme_Id").Hidden = True

        ' The extra ceilings are visible only in revenu-fiscal mode. In quotient-familial mode
        ' IsSaisieValideBareme forces them to 0, so the hidden cells never block validation.
        Band.Columns("Bareme_Plafond_2_Enfants").Hidden = Not CBool(ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur)
        Band.Columns("Bareme_Plafond_3_Enfants").Hidden = Not CBool(ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur)
        Band.Columns("Bareme_Plafond_4_Enfants").Hidden = Not CBool(ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur)
        Band.Columns("Bareme_Plafond_5_Enfants").Hidden = Not CBool(ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur)
        Band.Columns("Bareme_Plafond_Enfant_Supplementaire").Hidden = Not CBool(ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur)

        Band.Columns("Bareme_Lib").MaxLength = 50
        ' Label cells are disabled in the grid, so MaxLength 50 does not apply to typing here.
        ' Labels are only written to the database by InsertBareme.
        Band.Columns("Bareme_Lib").CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

        ' Le montant est en centimes en base de données. Il faut prévoir la saisie des centimes en spécificité.
        If Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.SubventionSaisieEncaissementEnEuros) Then
            ' Only the first ceiling loses its decimal part under this specificity. For example,
            ' "nnnnnnn" accepts up to 7 whole digits, while "nnnnnnn.nn" also accepts 2 decimals.
            ' The other ceilings always keep two decimals.
            Band.Columns("Bareme_Plafond_1_Enfant").MaskInput = "nnnnnnn"
        Else
            Band.Columns("Bareme_Plafond_1_Enfant").MaskInput = "nnnnnnn.nn"
        End If
        Band.Columns("Bareme_Plafond_2_Enfants").MaskInput = "nnnnnnn.nn"
        Band.Columns("Bareme_Plafond_3_Enfants").MaskInput = "nnnnnnn.nn"
        Band.Columns("Bareme_Plafond_4_Enfants").MaskInput = "nnnnnnn.nn"
        Band.Columns("Bareme_Plafond_5_Enfants").MaskInput = "nnnnnnn.nn"
        Band.Columns("Bareme_Plafond_Enfant_Supplementaire").MaskInput = "nnnnnnn.nn"

        Band.Columns("Bareme_Plafond_1_Enfant").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        Band.Columns("Bareme_Plafond_2_Enfants").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        Band.Columns("Bareme_Plafond_3_Enfants").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        Band.Columns("Bareme_Plafond_4_Enfants").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        Band.Columns("Bareme_Plafond_5_Enfants").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        Band.Columns("Bareme_Plafond_Enfant_Supplementaire").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        Band.Columns("Bareme_Lib").Width = 100
        Band.Columns("Bareme_Plafond_1_Enfant").Width = 120
        Band.Columns("Bareme_Plafond_2_Enfants").Width = 120
        Band.Columns("Bareme_Plafond_3_Enfants").Width = 120
        Band.Columns("Bareme_Plafond_4_Enfants").Width = 120
        Band.Columns("Bareme_Plafond_5_Enfants").Width = 120
        Band.Columns("Bareme_Plafond_Enfant_Supplementaire").Width = 120

        ' Commits pending cell edits to the grid's data source, so later reads of Text and Value
        ' see the current input.
        grdBareme.UpdateData()

    End Sub

    ''' <summary>
    ''' Stops at the first invalid cell in grid order, puts focus on that cell with a message, and
    ''' returns False. True means every row has a label, numeric ceilings, and a label that no other
    ''' row shares when compared case-insensitively.
    ''' </summary>
    Private Function IsSaisieValideBareme() As Boolean

        Dim RowBareme As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim Row As Integer = 0
        Dim _Row As Integer = 0
        Dim CleTrie As String

        For Row = 0 To grdBareme.Rows.Count - 1
            RowBareme = grdBareme.Rows(Row)
            ' Tester que le libellé ait été saisi
            If RowBareme.Cells("Bareme_Lib").Text = "" Then
                grdBareme.CellFocus(RowBareme.Cells("Bareme_Lib"), "Un libellé doit être saisi")
                Return False
            End If
            ' Tester que le plafond pour 1 enfant soit numérique
            If Not IsNumeric(RowBareme.Cells("Bareme_Plafond_1_Enfant").Text) OrElse RowBareme.Cells("Bareme_Plafond_1_Enfant").Text = "" Then
                ' The message depends on the mode, matching the caption chosen in ModifGridBareme
                ' for this column.
                grdBareme.CellFocus(RowBareme.Cells("Bareme_Plafond_1_Enfant"), IIf(ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur, "Veuillez indiquer le barème pour 1 enfant à charge", "Veuillez indiquer le quotient familial pour ce barème"))
                Return False
            End If

            ' In quotient-familial mode the hidden ceilings are overwritten with 0 on every pass.
            ' The numeric checks below then succeed, and InsertBareme and
            ' DefinirMontantBaremePeriode store zeros for them.
            If Not CBool(ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur) Then
                RowBareme.Cells("Bareme_Plafond_2_Enfants").Value = 0
                RowBareme.Cells("Bareme_Plafond_3_Enfants").Value = 0
                RowBareme.Cells("Bareme_Plafond_4_Enfants").Value = 0
                RowBareme.Cells("Bareme_Plafond_5_Enfants").Value = 0
                RowBareme.Cells("Bareme_Plafond_Enfant_Supplementaire").Value = 0
            End If

            If Not IsNumeric(RowBareme.Cells("Bareme_Plafond_2_Enfants").Text) OrElse RowBareme.Cells("Bareme_Plafond_2_Enfants").Text = "" Then
                grdBareme.CellFocus(RowBareme.Cells("Bareme_Plafond_2_Enfants"), "Veuillez indiquer le barème pour 2 enfants à charge")
                Return False
            End If
            If Not IsNumeric(RowBareme.Cells("Bareme_Plafond_3_Enfants").Text) OrElse RowBareme.Cells("Bareme_Plafond_3_Enfants").Text = "" Then
                grdBareme.CellFocus(RowBareme.Cells("Bareme_Plafond_3_Enfants"), "Veuillez indiquer le barème pour 3 enfants à charge")
                Return False
            End If
            If Not IsNumeric(RowBareme.Cells("Bareme_Plafond_4_Enfants").Text) OrElse RowBareme.Cells("Bareme_Plafond_4_Enfants").Text = "" Then
                grdBareme.CellFocus(RowBareme.Cells("Bareme_Plafond_4_Enfants"), "Veuillez indiquer le barème pour 4 enfants à charge")
                Return False
            End If
            If Not IsNumeric(RowBareme.Cells("Bareme_Plafond_5_Enfants").Text) OrElse RowBareme.Cells("Bareme_Plafond_5_Enfants").Text = "" Then
                grdBareme.CellFocus(RowBareme.Cells("Bareme_Plafond_5_Enfants"), "Veuillez indiquer le barème pour 5 enfants à charge")
                Return False
            End If
            If Not IsNumeric(RowBareme.Cells("Bareme_Plafond_Enfant_Supplementaire").Text) OrElse RowBareme.Cells("Bareme_Plafond_Enfant_Supplementaire").Text = "" Then
                grdBareme.CellFocus(RowBareme.Cells("Bareme_Plafond_Enfant_Supplementaire"), "Veuillez indiquer le barème par enfant supplémentaire au-delà de 5 à charge")
                Return False
            End If

            ' Vérifier si un autre barème existe avec la même libéllé
            CleTrie = RowBareme.Cells("Bareme_Lib").Text
            ' The inner loop starts at the current row, because pairs involving earlier rows were
            ' already compared when those rows were current. For example, with labels "A", "b",
            ' "a", row 0 meets row 2 ("a" equals "A" after ToUpper) and validation fails.
            For _Row = Row To grdBareme.Rows.Count - 1
                ' Rows are compared by Index so the starting row, which is the current row itself,
                ' is skipped.
                If RowBareme.Index <> grdBareme.Rows(_Row).Index Then
                    ' La ligne ne doit pas être testée avec elle-même
                    If grdBareme.Rows(_Row).Cells("Bareme_Lib").Text.ToUpper = CleTrie.ToUpper Then
                        msgBox.Show(rmMessage_TSResto.GetObject("frmAide.MsgBoxBaremeExiste"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return False
                    End If
                End If
            Next
        Next

        Return True

    End Function

    ''' <summary>
    ''' Saves only the last grid row, which is taken to be the new one. It allocates an id, inserts
    ''' the scale, writes its period amounts, commits, and reloads the grid. A failure after
    ''' BeginTransaction jumps to Fin with UnRecord set, which rolls the transaction back. The
    ''' result is True only if every step succeeded.
    ''' </summary>
    Private Function InsertBareme() As Boolean

        Dim RowBareme As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim BaremeId As Integer
        Dim UnRecord As Boolean = False
        Dim SQLReq As String
        Dim RowReq As DataSet
        Dim IsSauvegardeOK As Boolean

        RowBareme = grdBareme.Rows(grdBareme.Rows.Count - 1)

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        If Not BDD.Open() Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        If Not BDD.BeginTransaction(False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If
        ' From here on, any GoTo Fin must undo the transaction. Failures before this point skip
        ' the rollback because no transaction exists yet.
        UnRecord = True

        SQLReq = "SELECT NextId('TSC_Bareme') "
        RowReq = New DataSet

        If Not BDD.ExecuteSelect(SQLReq, "BaremeId", RowReq, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' NextId returns a single value, and the first cell of the first row becomes the new
        ' Bareme_Id. That id is used both in the insert and in the period amounts.
        BaremeId = RowReq.Tables(0).Rows(0).Item(0)

        SQLReq = "INSERT INTO" & vbTab & "TSC_Bareme ("
        SQLReq += "Bareme_Id, "
        SQLReq += "Bareme_Lib, "
        SQLReq += "Bareme_Plafond_1_Enfant, "
        SQLReq += "Bareme_Plafond_2_Enfants, "
        SQLReq += "Bareme_Plafond_3_Enfants, "
        SQLReq += "Bareme_Plafond_4_Enfants, "
        SQLReq += "Bareme_Plafond_5_Enfants, "
        SQLReq += "Bareme_Plafond_Enfant_Supplementaire "
        SQLReq += ") "
        SQLReq += "VALUES ("
        SQLReq += BaremeId & ", "
        ' The label goes through ToTxtBDD. Each ceiling's displayed text goes through
        ' AmountToInteger and is concatenated as a number, because amounts are stored in cents, as
        ' noted in ModifGridBareme.
        SQLReq &= Conversion.Convert.ToTxtBDD(RowBareme.Cells("Bareme_Lib").Value) & ", "
        SQLReq += Conversion.Convert.AmountToInteger(RowBareme.Cells("Bareme_Plafond_1_Enfant").Text) & ","
        SQLReq += Conversion.Convert.AmountToInteger(RowBareme.Cells("Bareme_Plafond_2_Enfants").Text) & ","
        SQLReq += Conversion.Convert.AmountToInteger(RowBareme.Cells("Bareme_Plafond_3_Enfants").Text) & ","
        SQLReq += Conversion.Convert.AmountToInteger(RowBareme.Cells("Bareme_Plafond_4_Enfants").Text) & ","
        SQLReq += Conversion.Convert.AmountToInteger(RowBareme.Cells("Bareme_Plafond_5_Enfants").Text) & ","
        SQLReq += Conversion.Convert.AmountToInteger(RowBareme.Cells("Bareme_Plafond_Enfant_Supplementaire").Text) & ")"

        If Not BDD.ExecuteInsert(SQLReq, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' Writes the amounts for the period selected in cboFiltrePeriodeTranche inside the same
        ' transaction. A failure here therefore also rolls back the TSC_Bareme insert.
        If Not DefinirMontantBaremePeriode(BaremeId, cboFiltrePeriodeTranche.Value, RowBareme) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        If Not BDD.CommitTransaction(False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If
        ' Cleared after a successful commit so Fin does not roll back work that is already saved.
        UnRecord = False

        If Not BDD.Close() Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' Reloads from the database, so the new row shows its real Bareme_Id.
        SelectBareme(Me.iPeriodeTranche)

        IsSauvegardeOK = True

Fin:
        ' The rollback path also closes the connection. If either step fails, the method returns
        ' False straight away.
        If UnRecord Then

            If Not BDD.RollbackTransaction(False) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            If Not BDD.Close() Then 'Fermeture de la transaction
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
        Return IsSauvegardeOK

    End Function

    ''' <summary>
    ''' Rewrites the period amounts only for rows flagged DataChanged. The TSC_Bareme rows
    ''' themselves are not touched. No transaction is opened, so rows written before a failing row
    ''' stay written.
    ''' </summary>
    Private Function UpdateBareme() As Boolean

        Dim Row As Integer
        Dim SQLReq As String = ""
        Dim UnRecord As Boolean = False
        Dim IsSauvegardeOK As Boolean

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        If Not BDD.Open() Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        For Row = 0 To grdBareme.Rows.Count - 1
            Dim RowBareme As Infragistics.Win.UltraWinGrid.UltraGridRow = grdBareme.Rows(Row)
            If RowBareme.DataChanged Then
                ' Bareme_Id is read as text and converted to the Integer parameter. The same
                ' period from cboFiltrePeriodeTranche as in InsertBareme is used.
                If Not DefinirMontantBaremePeriode(RowBareme.Cells("Bareme_Id").Text, cboFiltrePeriodeTranche.Value, RowBareme) Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo Fin
                End If
            End If
        Next

        If Not BDD.Close() Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        If Not UnRecord Then
            grdBareme.UpdateData()
            IsSauvegardeOK = True
        End If

Fin:
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)

        Return IsSauvegardeOK

    End Function

    ''' <summary>
    ''' Physically deletes the first selected scale, then reloads the grid. ActiveRowSave and
    ''' ActiveRowRestaure keep the active row position across the reload. On failure the grid is
    ''' left as it is and the error is shown.
    ''' </summary>
    Private Sub DeleteBareme()

        Dim RowReq As New DataSet
        Dim SQLReq As String = ""
        Dim Message As String = ""

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        ' Il n'y a pas d'utilisateurs ==> suppression physique
        SQLReq = "  DELETE FROM TSC_Bareme WHERE Bareme_Id = " & grdBareme.Selected.Rows(0).Cells("Bareme_Id").Text & "; "

        If Not BDD.ExecuteDelete(SQLReq) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            grdBareme.ActiveRowSave()
            SelectBareme(Me.iPeriodeTranche)
            grdBareme.ActiveRowRestaure()
        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)

    End Sub

    ''' <summary>
    ''' Returns True when no AID_Aide or ELRETRA_SubventionVarTranche row refers to the selected
    ''' scale. If the query fails, the message is shown and the function returns its default, False.
    ''' </summary>
    Private Function IsSupprimableBareme() As Boolean

        Dim RowReq As DataSet
        Dim SQLReq As String = ""

        SQLReq = "  SELECT SUM(NbAide) as NbAides "
        SQLReq += " FROM "
        SQLReq += " ( "
        SQLReq += "   SELECT COUNT(AID_Aide.Aide_Id) as NbAide "
        SQLReq += "   FROM AID_Aide "
        SQLReq += "   WHERE AID_Aide.Bareme_Id = " & grdBareme.Selected.Rows(0).Cells("Bareme_Id").Text & " "
        ' UNION removes duplicate count rows, but the zero test still holds. Counts 0 and 0 give
        ' one row, so the sum is 0 and the result is True. Counts 3 and 3 give one row, so the sum
        ' is 3 and the result is False. Counts 2 and 0 give a sum of 2 and the result is False.
        SQLReq += "   UNION "
        SQLReq += "   SELECT COUNT(ELRETRA_SubventionVarTranche.SubventionVarTranche_Id) as NbAide "
        SQLReq += "   FROM ELRETRA_SubventionVarTranche "
        SQLReq += "   WHERE ELRETRA_SubventionVarTranche.Bareme_Id = " & grdBareme.Selected.Rows(0).Cells("Bareme_Id").Text & " "
        SQLReq += " ) AS AidesABareme "

        RowReq = New DataSet

        If Not BDD.ExecuteSelect(SQLReq, "Liste", RowReq) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If

        Return (RowReq.Tables(0).Rows(0).Item("NbAides") = 0)

    End Function

    ''' <summary>
    ''' Replaces the amounts for one (scale, period) pair by deleting any existing row and then
    ''' inserting the grid row's ceilings. Calling it repeatedly therefore leaves a single row per
    ''' pair. It uses whatever connection or transaction the caller has open, and it shows the error
    ''' itself as well as returning False.
    ''' </summary>
    Private Function DefinirMontantBaremePeriode(ByVal BaremeId As Integer, ByVal PeriodeId As Integer, ByVal selectRow As Infragistics.Win.UltraWinGrid.UltraGridRow)
        Dim req As String = ""
        req = " DELETE FROM ELRETRA_BaremePeriode WHERE Bareme_Id = " & BaremeId & " AND Periode_Id = " & PeriodeId
        If Not BDD.ExecuteDelete(req, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        ' The six ceilings are converted from their displayed text with AmountToInteger, in the
        ' same way as the TSC_Bareme insert.
        Return InsererBaremePeriode(BaremeId, PeriodeId, Conversion.Convert.AmountToInteger(selectRow.Cells("Bareme_Plafond_1_Enfant").Text), Conversion.Convert.AmountToInteger(selectRow.Cells("Bareme_Plafond_2_Enfants").Text), Conversion.Convert.AmountToInteger(selectRow.Cells("Bareme_Plafond_3_Enfants").Text), Conversion.Convert.AmountToInteger(selectRow.Cells("Bareme_Plafond_4_Enfants").Text), Conversion.Convert.AmountToInteger(selectRow.Cells("Bareme_Plafond_5_Enfants").Text), Conversion.Convert.AmountToInteger(selectRow.Cells("Bareme_Plafond_Enfant_Supplementaire").Text), False)
    End Function
#End Region


#Region " Chargement du formulaire "

    ''' <summary>
    ''' The form stays hidden while handlers, the first tab and the printer list are set up, and is
    ''' shown only at the end. The access check runs after that, and closes the form when the user
    ''' has no consultation right.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()

        Me.Visible = False

        InitHandler(False)

        InitHandler(True)

        ' The Subvention tab is tagged and selected before ChargeTabSubvention and ResetTab run,
        ' so those calls see it as the current tab.
        tabSubvention.Tabs("Subvention").Tag = True
        tabSubvention.Tabs("Subvention").Selected = True

        ChargeTabSubvention()

        ResetTab()

        cboImprimante.Charger()

        Me.Visible = True
        Me.Focus()

        If Autorisation.TypeAcces(Droit.ConsulterFormulaire, True) = TypeAcces.Aucun Then
            Me.Close()
        End If

    End Sub

#End Region

#Region " Modification des onglets "

    ''' <summary>
    ''' Each of these methods selects one tab by its key. Changing a tab's key in the designer
    ''' requires changing the matching string here.
    ''' </summary>
    Public Sub AfficheSubvention()
        Me.tabSubvention.SelectedTab = Me.tabSubvention.Tabs("Subvention")
    End Sub

    Public Sub AfficheSubventionPeriode()
        Me.tabSubvention.SelectedTab = Me.tabSubvention.Tabs("SubventionPeriode")
    End Sub

    Public Sub AfficheSubventionMotif()
        Me.tabSubvention.SelectedTab = Me.tabSubvention.Tabs("SubventionMotif")
    End Sub

    Public Sub AfficheSubventionVar()
        Me.tabSubvention.SelectedTab = Me.tabSubvention.Tabs("SubventionVar")
    End Sub

    Public Sub AfficheSubventionVarTranche()
        Me.tabSubvention.SelectedTab = Me.tabSubvention.Tabs("SubventionVarTranche")
    End Sub

#End Region

End Class
