' Maintains the special card records of table ZZZ_CarteSpecial through the grid grdCarteSpecial,
' and loads the pages of the self-service configuration tabs. ModifGridCarteSpecial formats the
' grid columns and turns stored debit amounts into decimals for display.
' IsSaisieValideCarteSpecial checks every row. UpdateCarteSpecial writes the changed rows back,
' and DeleteCarteSpecial removes the selected row; both reload the list through
' SelectListeCarteSpecial. Every database step goes through the shared BDD object, and on any
' failure the code shows BDD.ErrorMessage and puts the normal cursor back.
Option Strict Off
Option Explicit On

Imports Infragistics.Win
Imports VELRELIA.[Global]
Imports VELRELIA.Forms

Imports VELRELIA.Affichage
Imports VELRELIA.Edition
Imports VELRELIA.Database
Imports VELRELIA.Conversion
Imports VELRELIA.DateTime
Imports VELRELIA.Validation
Imports VELRELIA.Config


Partial Public Class frmSelf
    Inherits Forms.FormTS

#Region "Methodes privées"

    ''' <summary>
    ''' Opens the connection once, sends one UPDATE for each row whose DataChanged flag is set, then
    ''' closes the connection and reloads the grid. The first failure stops the loop, so rows after
    ''' the failing one are not written and the list is not reloaded. Card and function values go
    ''' into the SQL unquoted, so they must be numeric; owner and note text go through
    ''' Convert.ToTxtBDD.
    ''' </summary>
    Private Sub UpdateCarteSpecial()
        Dim oRow As UltraWinGrid.UltraGridRow
        Dim sSQL As String

        Cursor.Current = Curseur(Curseurs.Attente)

        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Curseur)
            Exit Sub
        End If

        For Each oRow In grdCarteSpecial.Rows
            If oRow.DataChanged Then
                sSQL = "UPDATE ZZZ_CarteSpecial "
                sSQL = sSQL & "SET "
                sSQL = sSQL & "CarteSpecial_Carte = " & oRow.Cells("CarteSpecial_Carte").Value & ", "
                sSQL = sSQL & "CarteSpecial_Fonction = " & oRow.Cells("CarteSpecial_Fonction").Value & ", "
                sSQL = sSQL & "CarteSpecial_Proprietaire = " & Convert.ToTxtBDD(oRow.Cells("CarteSpecial_Proprietaire").Text) & ", "
                sSQL = sSQL & "CarteSpecial_Note = " & Convert.ToTxtBDD(oRow.Cells("CarteSpecial_Note").Text) & ", "
                ' An empty debit cell is stored as Null, not zero. Otherwise the displayed text,
                ' such as 12.50, is converted with Convert.AmountToInteger; ModifGridCarteSpecial
                ' uses AmountToDecimal on stored values for display.
                If oRow.Cells("CarteSpecial_Mnt_Debit").Text <> "" Then
                    sSQL = sSQL & "CarteSpecial_Mnt_Debit = " & Convert.AmountToInteger(oRow.Cells("CarteSpecial_Mnt_Debit").Text) & " "
                Else
                    sSQL = sSQL & "CarteSpecial_Mnt_Debit = Null "
                End If
                sSQL = sSQL & "WHERE CarteSpecial_Id = " & oRow.Cells("CarteSpecial_Id").Text & " "

                If Not BDD.ExecuteUpdate(sSQL, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Cursor.Current = Curseur(Curseurs.Curseur)
                    Exit Sub
                End If
            End If
        Next

        If Not BDD.Close() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Curseur)
            Exit Sub
        End If

        ' The grid is reloaded only after every changed row is written and the connection is
        ' closed without error.
        SelectListeCarteSpecial()

        Cursor.Current = Curseur(Curseurs.Curseur)
    End Sub

    ''' <summary>
    ''' Deletes the record behind the first selected row, identified by the hidden CarteSpecial_Id
    ''' column, so at least one row must be selected. Unlike UpdateCarteSpecial, it does not call
    ''' BDD.Open or BDD.Close around the statement.
    ''' </summary>
    Private Sub DeleteCarteSpecial()
        Dim sSQL As String

        Cursor.Current = Curseur(Curseurs.Attente)

        sSQL = "DELETE "
        sSQL = sSQL & "FROM ZZZ_CarteSpecial "
        sSQL = sSQL & "WHERE CarteSpecial_Id = " & grdCarteSpecial.Selected.Rows(0).Cells("CarteSpecial_Id").Text & " "

        If Not BDD.ExecuteDelete(sSQL) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Curseur)
            Exit Sub
        End If

        ' ActiveRowSave and ActiveRowRestaure wrap the reload so the active row can be put back
        ' after the list is rebuilt.
        grdCarteSpecial.ActiveRowSave()
        SelectListeCarteSpecial()
        grdCarteSpecial.ActiveRowRestaure()
        Cursor.Current = Curseur(Curseurs.Curseur)
    End Sub

    ''' <summary>
    ''' Sets up the first band of the grid. Each header caption is read from rmLibelle under the key
    ''' made of the form name, a dot and the column key.
    ''' </summary>
    Private Sub ModifGridCarteSpecial()
        Dim uBand As UltraWinGrid.UltraGridBand
        Dim uColumn As UltraWinGrid.UltraGridColumn
        Dim oRow As UltraWinGrid.UltraGridRow

        uBand = grdCarteSpecial.Bands(0)

        For Each uColumn In uBand.Columns
            uColumn.Header.Caption = rmLibelle.GetString(Me.Name & "." & uColumn.Key)
        Next

        uBand.Columns("CarteSpecial_Id").Hidden = True

        uBand.Columns("CarteSpecial_Carte").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        uBand.Columns("CarteSpecial_Mnt_Debit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        uBand.Columns("CarteSpecial_Proprietaire").CellAppearance.TextTrimming = Infragistics.Win.TextTrimming.Default
        uBand.Columns("CarteSpecial_Note").CellAppearance.TextTrimming = Infragistics.Win.TextTrimming.Default

        uBand.Columns("CarteSpecial_Carte").Width = 65
        uBand.Columns("CarteSpecial_Fonction").Width = 240
        uBand.Columns("CarteSpecial_Proprietaire").Width = 190
        uBand.Columns("CarteSpecial_Note").Width = 200
        uBand.Columns("CarteSpecial_Mnt_Debit").Width = 80

        uBand.Columns("CarteSpecial_Proprietaire").MaxLength = 50
        uBand.Columns("CarteSpecial_Note").MaxLength = 150

        ' The card allows up to five digits. The debit takes at most three integer digits and two
        ' decimals, as in 123.45.
        uBand.Columns("CarteSpecial_Carte").MaskInput = "nnnnn"
        uBand.Columns("CarteSpecial_Mnt_Debit").MaskInput = "nnn.nn"

        ' The function column is a drop-down limited to the ListeCarteSpeciale values, and its
        ' button shows only when the cell is active.
        uBand.Columns("CarteSpecial_Fonction").ValueList = Liste.ListeCarteSpeciale()
        uBand.Columns("CarteSpecial_Fonction").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownValidate
        uBand.Columns("CarteSpecial_Fonction").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        ' Stored debit amounts are converted for display with AmountToDecimal, and DBNull cells
        ' are left as they are. UpdateData then commits the converted cell values.
        For Each oRow In grdCarteSpecial.Rows
            If Not IsDBNull(oRow.Cells("CarteSpecial_Mnt_Debit").Value) Then
                oRow.Cells("CarteSpecial_Mnt_Debit").Value = Convert.AmountToDecimal(oRow.Cells("CarteSpecial_Mnt_Debit").Value)
            End If
        Next

        grdCarteSpecial.UpdateData()
    End Sub

    ''' <summary>
    ''' Stops at the first invalid row and returns False after either flagging the cell or showing a
    ''' warning and activating the row. It returns True only when every row passes all four checks:
    ''' card present, function present, card number unique in the grid, and card not used by a
    ''' non-deleted host.
    ''' </summary>
    Private Function IsSaisieValideCarteSpecial() As Boolean
        Dim oRow As UltraWinGrid.UltraGridRow

        Dim sSQL As String
        Dim ds As DataSet

        ' Setting Rows(0) as active needs the grid to hold at least one row.
        grdCarteSpecial.ActiveRow = grdCarteSpecial.Rows(0)

        For Each oRow In grdCarteSpecial.Rows
            If oRow.Cells("CarteSpecial_Carte").Text.Trim = String.Empty Then
                grdCarteSpecial.SetCellError(oRow.Cells("CarteSpecial_Carte"), "Un numéro de carte inférieur à 65000 doit être saisit")
                Return False
            End If

            If oRow.Cells("CarteSpecial_Fonction").Text.Trim = String.Empty Then
                grdCarteSpecial.SetCellError(oRow.Cells("CarteSpecial_Fonction"), "Indiquez la fonction de la carte")
                Return False
            End If

            ' Duplicate check: the grid is filtered on this row's card number, and more than one
            ' row left in means a duplicate. For example, two rows both holding 120 give a
            ' FilteredInRowCount of 2. The filters are cleared on both paths.
            grdCarteSpecial.Rows.ColumnFilters.Item("CarteSpecial_Carte").FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.Equals, oRow.Cells("CarteSpecial_Carte").Text)
            If grdCarteSpecial.Rows.FilteredInRowCount > 1 Then
                grdCarteSpecial.Rows.ColumnFilters.ClearAllFilters()
                MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxExisteCarteSpeciale"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                oRow.Activate()
                Return False
            End If

            grdCarteSpecial.Rows.ColumnFilters.ClearAllFilters()

            ' A card number already held by a host whose Hote_Supprime is False is refused with
            ' the same duplicate warning.
            sSQL = "SELECT Hote_Id "
            sSQL = sSQL & "FROM TSF_Hote "
            sSQL = sSQL & "WHERE TSF_Hote.Hote_Supprime = False "
            sSQL = sSQL & "	AND TSF_Hote.Hote_Carte = " & oRow.Cells("CarteSpecial_Carte").Text.Trim & " " 'Attention numero de carte inferieur a 65 000

            ds = New DataSet
            If Not BDD.ExecuteSelect(sSQL, "Carte", ds) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            Else
                If ds.Tables(0).Rows.Count > 0 Then
                    MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxExisteCarteSpeciale"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    oRow.Activate()
                    Return False
                End If
            End If
        Next
        Return True
    End Function


    ''' <summary>
    ''' Sets the selected tab's Tag to True, then loads the page that matches the tab key. Other
    ''' keys load nothing, but the tab still gets its Tag set and ModeControlConfiguration(False) is
    ''' still called.
    ''' </summary>
    Private Sub ChargeTabConfiguration()
        Cursor.Current = Curseur(Curseurs.Attente)
        tabConfiguration.SelectedTab.Tag = True

        Select Case tabConfiguration.SelectedTab.Key
            Case "Exploitation"
                ChargeTabPageExploitation()

            Case "LimiteCouvert"
                ChargeTabPageLimiteCouvert()

        End Select

        ModeControlConfiguration(False)
        Cursor.Current = Curseur(Curseurs.Curseur)
    End Sub

    Private Sub ChargeTabPageConfiguration()

    End Sub

    ''' <summary>
    ''' Fills the establishment combo and applies the GestionSelf rights to the Configuration tab
    ''' and the exploitation buttons. It starts the buttons in read mode, then shows or enables the
    ''' options that depend on application parameters.
    ''' </summary>
    Private Sub ChargeTabPageExploitation()
        'Charge les établissements
        cboEtab.Init()

        Autorisation.AccesTab(Droit.GestionSelf, tabSelf.Tabs("Configuration"))
        BoutonsExploitation.AccesBoutons(Droit.GestionSelf)

        BoutonsExploitation.ModeEdit = ControlsLook.ModeEdit.Lecture
        cboEtab.ConfigCommune = Variables.ListParametre("ConfigSelfCommun").Parametre_Valeur

        'Accès aux informations de forçage
        tabForcage.Tabs(2).Visible = Variables.ListParametre("UseStagiaire").Parametre_Valeur

        'Accés aux NUM/QUOTA
        chkAutorisationElvQuota.Enabled = Variables.ListParametre("UseQuota").Parametre_Valeur
        ' All three quota checkboxes follow the single UseQuota parameter.
        chkAutorisationComQuota.Enabled = Variables.ListParametre("UseQuota").Parametre_Valeur
        chkAutorisationStgQuota.Enabled = Variables.ListParametre("UseQuota").Parametre_Valeur

        'Accès aux NUM/NON RES 
        chkAutorisationElvNonReserve.Enabled = Variables.ListAppli(2).IsActivate()
        ' The non-reserved options and the reservation balance check all follow the same
        ' ListAppli(2).IsActivate() result.
        chkAutorisationComNonReserve.Enabled = Variables.ListAppli(2).IsActivate()
        chkAutorisationStgNonReserve.Enabled = Variables.ListAppli(2).IsActivate()
        chkAutorisationRepasNonReserve.Enabled = Variables.ListAppli(2).IsActivate()
        chkControlSoldeReserv.Enabled = Variables.ListAppli(2).IsActivate()

        ModeControlConfiguration(False)

    End Sub

    ''' <summary>
    ''' With Saisie True, the groups and counters become editable and the establishment combo is
    ''' locked; with False, the reverse happens.
    ''' </summary>
    Private Sub ModeExploitation(ByVal Saisie As Boolean)
        cboEtab.Enabled = Not Saisie

        grpExploitSelf.Enabled = Saisie
        fraForceCom.Enabled = Saisie
        fraForceElv.Enabled = Saisie
        fraForceStg.Enabled = Saisie

        cptExploitSelf_NbMulti_Elv_Arg.Enabled = Saisie
        cptExploitSelf_NbMulti_Elv_For.Enabled = Saisie

        cptExploitSelf_NbMulti_Com_For.Enabled = Saisie
        cptExploitSelf_NbMulti_Com_Arg.Enabled = Saisie

        cptExploitSelf_NbMulti_Stg_Arg.Enabled = Saisie
        cptExploitSelf_NbMulti_Stg_For.Enabled = Saisie

        cptExploitSelf_NbRepasNeg_Elv.Enabled = Saisie
        cptExploitSelf_NbRepasNeg_Com.Enabled = Saisie
        cptExploitSelf_NbRepasNeg_Stg.Enabled = Saisie

    End Sub


#End Region

End Class
