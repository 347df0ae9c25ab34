' Builds and runs a grid for transferring balances for several hosts in one pass, with each row
' holding one host, a debit account, a target (a creance when _TypeTransfert is Dcr, otherwise a
' credit account) and an amount. InitGrilleMultiple must run first, because every other method
' reads and writes cells by the column keys it creates, and the set of keys depends on
' _TypeTransfert. AjouteHotesMultiple loads hosts from the database by id and appends new rows,
' prefilled from the cboMultipleCompteDebit, cboMultipleCompteCredit, cboMultiplePeriode and
' txtMultipleMontant controls. SupprHoteMultiple removes selected rows, and
' CalculTotalTransfertMultiple shows the sum of the visible amounts in lblTotalMultiple.
' TransfertSoldeMultiple posts journal entries for each visible row with a positive amount inside
' a single database transaction, and commits only after the last row.
Partial Public Class frmTransfertSolde
    Inherits VELRELIA.Forms.FormTS

#Region "Declaration des variables"

#End Region


#Region "Mise en place des listes déroulantes"

    ''' <summary>
    ''' Rebuilds the grid layout from nothing: band 0 gets unbound columns, groups, colours, widths,
    ''' masks, editors and drop-down lists. Each block tests _TypeTransfert again, so Dcr gives
    ''' Creance_Id, Creance_Solde and Creance_Contentieux, and any other type gives CompteCredit_Id
    ''' and CompteCredit_Solde. AjouteHotesMultiple and TransfertSoldeMultiple address cells by
    ''' these keys, so _TypeTransfert must have the same value when the grid is built and when it is
    ''' filled or posted.
    ''' </summary>
    Private Sub InitGrilleMultiple()
        grdMultipleHote.BeginUpdate()
        ' Binding a new empty DataTable resets band 0, so the grid has no bound columns and every
        ' row added later holds only the unbound cells defined below.
        grdMultipleHote.DataSource = New DataTable()

        Dim Bande As Infragistics.Win.UltraWinGrid.UltraGridBand = grdMultipleHote.Bands(0)
        ' Removing the unbound columns of an earlier call lets this method run again without
        ' adding the same keys a second time.
        Bande.Columns.ClearUnbound()

        ' Ajout des colonnes
        Bande.Columns.Add("Hote_Id")
        ' Etab_Id and Hote_Mode get no caption, as Hote_Id has none, because they are hidden
        ' further down. AjouteHotesMultiple fills them, and TransfertSoldeMultiple reads Hote_Id
        ' and Hote_Mode back to post the entries.
        Bande.Columns.Add("Etab_Id")
        Bande.Columns.Add("Hote_Mode")
        ' Each caption is looked up in rmLibelle under the form name followed by the lowercase
        ' column key, for example Me.Name & ".hote_elenom".
        Bande.Columns.Add("Hote_EleNom", rmLibelle.GetString(Me.Name & ".hote_elenom"))
        Bande.Columns.Add("Hote_ElePre", rmLibelle.GetString(Me.Name & ".hote_elepre"))
        Bande.Columns.Add("Division_Divcod", rmLibelle.GetString(Me.Name & ".division_divcod"))
        Bande.Columns.Add("CompteDebit_Id", rmLibelle.GetString(Me.Name & ".comptedebit_id"))
        Bande.Columns.Add("CompteDebit_Solde", rmLibelle.GetString(Me.Name & ".comptedebit_solde"))
        ' This Dcr test recurs in every block. Each branch must name only columns created by the
        ' matching branch here, otherwise the column indexer is asked for a key that does not
        ' exist.
        If _TypeTransfert = Global.VELRELIA.Global.Journal.TypeTransf.Dcr Then
            Bande.Columns.Add("Creance_Id", rmLibelle.GetString(Me.Name & ".creance_id"))
            Bande.Columns.Add("Creance_Solde", rmLibelle.GetString(Me.Name & ".creance_solde"))
            Bande.Columns.Add("Creance_Contentieux", rmLibelle.GetString(Me.Name & ".creance_contentieux"))
        Else
            Bande.Columns.Add("CompteCredit_Id", rmLibelle.GetString(Me.Name & ".comptecredit_id"))
            Bande.Columns.Add("CompteCredit_Solde", rmLibelle.GetString(Me.Name & ".comptecredit_solde"))
        End If
        Bande.Columns.Add("Montant", rmLibelle.GetString(Me.Name & ".montant"))

        ' Nom des groupes
        Bande.Groups.Clear()
        ' There are four groups in display order: identification, debit, then either creance or
        ' credit, then transfer. Etab_Id is never placed in any of them.
        Bande.Groups.Add("grpIdentification", rmLibelle.GetString(Me.Name & ".grpidentification"))
        Bande.Groups.Add("grpDebit", rmLibelle.GetString(Me.Name & ".grpdebit"))
        If _TypeTransfert = Global.VELRELIA.Global.Journal.TypeTransf.Dcr Then
            Bande.Groups.Add("grpCreance", rmLibelle.GetString(Me.Name & ".grpcreance"))
        Else
            Bande.Groups.Add("grpCredit", rmLibelle.GetString(Me.Name & ".grpcredit"))
        End If
        Bande.Groups.Add("grpTransfert", rmLibelle.GetString(Me.Name & ".grptransfert"))

        ' Ajout des colonnes aux groupes
        Bande.Groups("grpIdentification").Columns.Add(Bande.Columns("Hote_Id"))
        Bande.Groups("grpIdentification").Columns.Add(Bande.Columns("Hote_Mode"))
        Bande.Groups("grpIdentification").Columns.Add(Bande.Columns("Hote_EleNom"))
        Bande.Groups("grpIdentification").Columns.Add(Bande.Columns("Hote_ElePre"))
        Bande.Groups("grpIdentification").Columns.Add(Bande.Columns("Division_Divcod"))
        Bande.Groups("grpDebit").Columns.Add(Bande.Columns("CompteDebit_Id"))
        Bande.Groups("grpDebit").Columns.Add(Bande.Columns("CompteDebit_Solde"))
        If _TypeTransfert = Global.VELRELIA.Global.Journal.TypeTransf.Dcr Then
            Bande.Groups("grpCreance").Columns.Add(Bande.Columns("Creance_Id"))
            Bande.Groups("grpCreance").Columns.Add(Bande.Columns("Creance_Solde"))
            Bande.Groups("grpCreance").Columns.Add(Bande.Columns("Creance_Contentieux"))
        Else
            Bande.Groups("grpCredit").Columns.Add(Bande.Columns("CompteCredit_Id"))
            Bande.Groups("grpCredit").Columns.Add(Bande.Columns("CompteCredit_Solde"))
        End If
        Bande.Groups("grpTransfert").Columns.Add(Bande.Columns("Montant"))

        ' Couleur des groupes
        ChangerCouleurGroup(Bande.Groups("grpIdentification"), Color.Empty)
        ChangerCouleurGroup(Bande.Groups("grpDebit"), Color.LightGray)
        If _TypeTransfert = Global.VELRELIA.Global.Journal.TypeTransf.Dcr Then
            ChangerCouleurGroup(Bande.Groups("grpCreance"), Color.Gray)
        Else
            ChangerCouleurGroup(Bande.Groups("grpCredit"), Color.Gray)
        End If
        ChangerCouleurGroup(Bande.Groups("grpTransfert"), Color.Empty)

        ' Mise en place de la largeur des colonnes
        Bande.Columns("Hote_Id").Hidden = True
        Bande.Columns("Etab_Id").Hidden = True
        Bande.Columns("Hote_Mode").Hidden = True
        If _TypeTransfert = Global.VELRELIA.Global.Journal.TypeTransf.Dcr Then
            Bande.Columns("Creance_Contentieux").Hidden = True
        End If
        ' Widths are fixed here. ExtendLastColumn below then stretches the last visible column to
        ' fill any space left.
        Bande.Columns("Hote_EleNom").Width = 115
        Bande.Columns("Hote_ElePre").Width = 115
        Bande.Columns("Division_Divcod").Width = 70
        Bande.Columns("CompteDebit_Id").Width = 175
        Bande.Columns("CompteDebit_Solde").Width = 66
        If _TypeTransfert = Global.VELRELIA.Global.Journal.TypeTransf.Dcr Then
            Bande.Columns("Creance_Id").Width = 175
            Bande.Columns("Creance_Solde").Width = 66
            Bande.Columns("Creance_Contentieux").Width = 100
        Else
            Bande.Columns("CompteCredit_Id").Width = 175
            Bande.Columns("CompteCredit_Solde").Width = 66
        End If
        Bande.Columns("Montant").Width = 66

        ' Ajustement automatique des colonnes
        grdMultipleHote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

        ' Mise en place type cellule
        Dim CalcList As New Infragistics.Win.UltraWinEditors.UltraWinCalc.UltraCalculatorDropDown()
        CalcList.CalculatorDropDownStyle = Infragistics.Win.UltraWinEditors.UltraWinCalc.CalculatorDropDownStyle.Dialog
        Bande.Columns("Montant").EditorControl = CalcList

        ' The balance columns are plain text boxes and are filled by code through GetSolde and
        ' GetSoldeCreanceText.
        Bande.Columns("CompteDebit_Solde").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.TextBox
        If _TypeTransfert = Global.VELRELIA.Global.Journal.TypeTransf.Dcr Then
            Bande.Columns("Creance_Solde").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.TextBox
        Else
            Bande.Columns("CompteCredit_Solde").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.TextBox
        End If
        Bande.Columns("Montant").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.MaskedEdit

        ' Mise en place du format des nombres
        Bande.Columns("CompteDebit_Solde").MaskInput = "-nnnnnn.nn"
        If _TypeTransfert = Global.VELRELIA.Global.Journal.TypeTransf.Dcr Then
            Bande.Columns("Creance_Solde").MaskInput = "-nnnnnn.nn"
        Else
            Bande.Columns("CompteCredit_Solde").MaskInput = "-nnnnnn.nn"
        End If
        Bande.Columns("Montant").MaskInput = "nnnnnn.nn"

        ' Mise en place du format en édition des nombres
        Bande.Columns("Montant").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Bande.Columns("Montant").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals

        ' Mise en place de l'alignement du texte des colonnes
        Bande.Columns("CompteDebit_Solde").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        If _TypeTransfert = Global.VELRELIA.Global.Journal.TypeTransf.Dcr Then
            Bande.Columns("Creance_Solde").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        Else
            Bande.Columns("CompteCredit_Solde").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        End If
        Bande.Columns("Montant").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        ' Light green marks the three cells the user picks or types in. The identity and balance
        ' columns get RowSelect further down instead.
        Bande.Columns("CompteDebit_Id").CellAppearance.BackColor = Drawing.Color.LightGreen
        If _TypeTransfert = Global.VELRELIA.Global.Journal.TypeTransf.Dcr Then
            Bande.Columns("Creance_Id").CellAppearance.BackColor = Drawing.Color.LightGreen
        Else
            Bande.Columns("CompteCredit_Id").CellAppearance.BackColor = Drawing.Color.LightGreen
        End If
        Bande.Columns("Montant").CellAppearance.BackColor = Drawing.Color.LightGreen


        ' Mise en place de la liste déroulante des comptes de débit
        Bande.Columns("CompteDebit_Id").ValueList = ListCompteDebit
        Bande.Columns("CompteDebit_Id").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        Bande.Columns("CompteDebit_Id").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        ' Mise en place de la liste déroulante des comptes de crédit ou des créances
        If _TypeTransfert = Global.VELRELIA.Global.Journal.TypeTransf.Dcr Then
            ' Before any host row exists, the creance column gets ListeCreanceMultiple(0, 0) as
            ' its default. Each added row then receives ListeCreanceMultiple(Etab_Id, Hote_Id) on
            ' its own cell.
            Bande.Columns("Creance_Id").ValueList = ListeCreanceMultiple(0, 0)
            Bande.Columns("Creance_Id").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
            Bande.Columns("Creance_Id").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        Else
            Bande.Columns("CompteCredit_Id").ValueList = ListCompteCredit
            Bande.Columns("CompteCredit_Id").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
            Bande.Columns("CompteCredit_Id").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        End If

        ' Paramètrage des clics sur les cellules
        Bande.Columns("Hote_EleNom").CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Bande.Columns("Hote_ElePre").CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Bande.Columns("Division_Divcod").CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Bande.Columns("CompteDebit_Solde").CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        If _TypeTransfert = Global.VELRELIA.Global.Journal.TypeTransf.Dcr Then
            Bande.Columns("Creance_Solde").CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Else
            Bande.Columns("CompteCredit_Solde").CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        End If

        ' Gestion de la largeur des colonnes
        grdMultipleHote.Pyjama()

        ' UpdateData pushes pending cell edits into the data, and EndUpdate resumes painting. It
        ' closes the BeginUpdate at the top of the method, and the two calls must stay paired.
        grdMultipleHote.UpdateData()
        grdMultipleHote.EndUpdate()
    End Sub

    ''' <summary>
    ''' Gives the group header and the header of every column already in the group the same back
    ''' colour. It must therefore be called after the columns have been added to the group.
    ''' Color.Empty leaves the headers unset, so they keep their default look.
    ''' </summary>
    Private Sub ChangerCouleurGroup(ByRef group As Infragistics.Win.UltraWinGrid.UltraGridGroup, ByVal color As System.Drawing.Color)
        group.Header.Appearance.BackColor = color
        Dim ColumnGroup As Infragistics.Win.UltraWinGrid.UltraGridColumn
        For Each ColumnGroup In group.Columns
            ColumnGroup.Header.Appearance.BackColor = color
        Next
    End Sub
#End Region

#Region "Procédure multiple"
    ''' <summary>
    ''' Reads a comma-separated list of host ids, loads those hosts with their division code, and
    ''' appends one grid row for each host not already shown. New rows are prefilled from the
    ''' multiple-mode combos and amount box. The return value counts only the rows actually added,
    ''' so it is 0 when the query fails, when no host matches, or when every host is already in the
    ''' grid.
    ''' </summary>
    Private Function AjouteHotesMultiple(ByVal lstHotes As String) As Integer
        Dim Resultat As Integer = 0
        Dim Requete As String
        Dim Liste As DataSet

        ' The hourglass is set before the query. The function has no early return, so the cursor
        ' is reset at the end along every path.
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Sablier)

        ' Requete pour obtenir la liste des hôtes
        Requete = "  SELECT TSF_Hote.Hote_Id, TSF_Hote.Etab_Id, TSF_Hote.Hote_Mode, " & _
                    "TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Division.Division_Divcod, " & _
                    "TSF_Hote.Etab_Id "
        Requete &= " FROM TSF_Hote "
        ' The LEFT JOIN keeps hosts that have no division. For those hosts Division_Divcod comes
        ' back as DBNull and is copied into the grid as such.
        Requete &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "

        ' Seuls les identifiants numériques sont conservés
        Dim ListeIds As New List(Of String)
        If lstHotes IsNot Nothing Then
            For Each IdHote As String In lstHotes.Split(","c)
                Dim ValeurId As Long
                If Long.TryParse(IdHote.Trim(), ValeurId) Then
                    ListeIds.Add(ValeurId.ToString())
                End If
            Next
        End If
        Requete &= " WHERE TSF_Hote.Hote_Id IN (" & String.Join(",", ListeIds) & ") "
        ' Rows arrive sorted by last name, then first name, then id, so new rows are appended in
        ' that order.
        Requete &= " ORDER BY Hote_EleNom, Hote_ElePre, Hote_Id "

        Liste = New DataSet()

        ' Execution de la requete
        If Not Global.VELRELIA.Global.Variables.BDD.ExecuteSelect(Requete, "Liste", Liste) Then
            MessageBox.Show(Global.VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Contrôle du nombre d'hôte
            If Liste.Tables(0).Rows.Count > 0 Then
                Dim RowGrdLst As DataRow
                Dim RowGrid As Infragistics.Win.UltraWinGrid.UltraGridRow
                Dim PresentGrille As Boolean = False
                ' Verouillage de la grille pour la mise à jour des données
                grdMultipleHote.BeginUpdate()

                For Each RowGrdLst In Liste.Tables(0).Rows
                    ' Vérification que l'hote n'est pas déjà sur la grille
                    PresentGrille = False

                    For Each RowGrid In grdMultipleHote.Rows
                        If RowGrid.Cells("Hote_Id").Value = RowGrdLst("Hote_Id") Then
                            PresentGrille = True
                            Exit For
                        End If
                    Next

                    ' Ajout de l'hôte à la grille que s'il n'y est pas déjà
                    If PresentGrille = False Then
                        ' AddNew appends the new row at the end. Every cell write below addresses
                        ' it as Rows(Rows.Count - 1); with three rows already present, the new row
                        ' is index 3.
                        grdMultipleHote.Bands(0).AddNew()
                        grdMultipleHote.Rows(grdMultipleHote.Rows.Count - 1).Cells("Hote_Id").Value = RowGrdLst("Hote_Id")
                        grdMultipleHote.Rows(grdMultipleHote.Rows.Count - 1).Cells("Etab_Id").Value = RowGrdLst("Etab_Id")
                        grdMultipleHote.Rows(grdMultipleHote.Rows.Count - 1).Cells("Hote_Mode").Value = RowGrdLst("Hote_Mode")
                        grdMultipleHote.Rows(grdMultipleHote.Rows.Count - 1).Cells("Hote_EleNom").Value = RowGrdLst("Hote_EleNom")
                        grdMultipleHote.Rows(grdMultipleHote.Rows.Count - 1).Cells("Hote_ElePre").Value = RowGrdLst("Hote_ElePre")
                        grdMultipleHote.Rows(grdMultipleHote.Rows.Count - 1).Cells("Division_Divcod").Value = RowGrdLst("Division_Divcod")

                        ' Gestion de la Division
                        grdMultipleHote.Rows(grdMultipleHote.Rows.Count - 1).Cells("Division_Divcod").Value = RowGrdLst("Division_Divcod")

                        ' Remplacement de la liste déroulante avec la bonne valeur
                        grdMultipleHote.Rows(grdMultipleHote.Rows.Count - 1).Cells("CompteDebit_Id").ValueList = SelectListeCompteMultiple(CInt(RowGrdLst("Etab_Id")))

                        ' Remettre dernier compte si existant
                        If Not cboMultipleCompteDebit.Value Is Nothing Then
                            grdMultipleHote.Rows(grdMultipleHote.Rows.Count - 1).Cells("CompteDebit_Id").Value = cboMultipleCompteDebit.Value
                            grdMultipleHote.Rows(grdMultipleHote.Rows.Count - 1).Cells("CompteDebit_Solde").Value = GetSolde(CInt(cboMultipleCompteDebit.Value), CInt(RowGrdLst("Hote_Id")))
                        End If

                        ' Gestion de la créance ou du compte de crédit
                        If _TypeTransfert = Global.VELRELIA.Global.Journal.TypeTransf.Dcr Then
                            ' Remplacement de la liste déroulante avec la bonne valeur
                            grdMultipleHote.Rows(grdMultipleHote.Rows.Count - 1).Cells("Creance_Id").ValueList = ListeCreanceMultiple(CInt(RowGrdLst("Etab_Id")), CInt(RowGrdLst("Hote_Id")))

                            ' The creance is prefilled only when a period is chosen. Contentieux
                            ' starts at False, and its value after the GetCreance call goes into
                            ' the hidden Creance_Contentieux cell whatever creance id came back. A
                            ' returned id of 0 or less leaves Creance_Id and Creance_Solde empty.
                            If Not cboMultiplePeriode.Value Is Nothing Then
                                Dim Contentieux As Boolean = False
                                Dim ValCreance As Integer
                                ValCreance = GetCreance(CInt(cboMultiplePeriode.Value), CInt(RowGrdLst("Etab_Id")), CInt(RowGrdLst("Hote_Id")), Contentieux)
                                If ValCreance > 0 Then
                                    grdMultipleHote.Rows(grdMultipleHote.Rows.Count - 1).Cells("Creance_Id").Value = ValCreance
                                    grdMultipleHote.Rows(grdMultipleHote.Rows.Count - 1).Cells("Creance_Solde").Value = GetSoldeCreanceText(ValCreance)
                                End If
                                grdMultipleHote.Rows(grdMultipleHote.Rows.Count - 1).Cells("Creance_Contentieux").Value = Contentieux
                            End If
                        Else
                            ' Remplacement de la liste déroulante avec la bonne valeur
                            grdMultipleHote.Rows(grdMultipleHote.Rows.Count - 1).Cells("CompteCredit_Id").ValueList = SelectListeCompteMultiple(CInt(RowGrdLst("Etab_Id")))

                            ' This mirrors the debit prefill: the chosen credit account and its
                            ' GetSolde balance for this host are copied in only when
                            ' cboMultipleCompteCredit has a value.
                            If Not cboMultipleCompteCredit.Value Is Nothing Then
                                grdMultipleHote.Rows(grdMultipleHote.Rows.Count - 1).Cells("CompteCredit_Id").Value = cboMultipleCompteCredit.Value
                                grdMultipleHote.Rows(grdMultipleHote.Rows.Count - 1).Cells("CompteCredit_Solde").Value = GetSolde(CInt(cboMultipleCompteCredit.Value), CInt(RowGrdLst("Hote_Id")))
                            End If
                        End If

                        ' A non-null, non-zero amount in txtMultipleMontant is copied to the row,
                        ' and anything else gives 0.0. For example, 25.5 is copied as is, and a
                        ' blank box gives 0.0, which TransfertSoldeMultiple skips because it posts
                        ' only amounts above 0.
                        If Not IsDBNull(txtMultipleMontant.Value) AndAlso txtMultipleMontant.Value <> 0 Then
                            grdMultipleHote.Rows(grdMultipleHote.Rows.Count - 1).Cells("Montant").Value = txtMultipleMontant.Value
                        Else
                            grdMultipleHote.Rows(grdMultipleHote.Rows.Count - 1).Cells("Montant").Value = 0.0
                        End If

                        Resultat += 1
                    End If
                Next
                ' UpdateData and EndUpdate sit inside the branch that called BeginUpdate, so the
                ' grid is unlocked only when it was locked.
                grdMultipleHote.UpdateData()
                grdMultipleHote.EndUpdate()
            End If
        End If

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)

        Return Resultat
    End Function

    ' Procedure permmettant de supprimer des hôtes 
    Private Sub SupprHoteMultiple()
        Dim Lignes As Integer
        Dim MyRow As Infragistics.Win.UltraWinGrid.UltraGridRow

        grdMultipleHote.BeginUpdate()

        ' Vérification de toutes les lignes de la grille
        Lignes = grdMultipleHote.Rows.Count - 1
        Do While (Lignes >= 0)
            MyRow = grdMultipleHote.Rows(Lignes)
            If MyRow.Selected = True Then
                MyRow.Delete(False)
            End If
            Lignes -= 1
        Loop

        grdMultipleHote.UpdateData()
        grdMultipleHote.EndUpdate()
    End Sub

    ' Procedure de transfert de solde en mode multiple
    Private Function TransfertSoldeMultiple() As Boolean
        Dim cMHote_Id, cMHote_Mode, cCompteDebit_Id, cCompteCredit_Id As Integer
        ' Amounts are handed to the journal as the Integer returned by AmountToInteger, not as the
        ' grid's decimal value.
        Dim cMMontant As Integer

        ' Now is read once, so every entry and event of the batch carries the same date.
        Dim cDateDuJour As Date = Now

        Dim DsDernierNumero As System.Data.DataSet
        Dim MyRow As Infragistics.Win.UltraWinGrid.UltraGridRow

        Dim LibelleDC As String
        Dim LibelleDepuis As String

        Dim piece As Integer

        Dim cIdCreance As Integer

        Dim nbErreur As Integer = 0

        Dim ResultatOK As Boolean = False

        ' ******************************** Execution de la procedure ********************************
        ' Creation du data set
        DsDernierNumero = New System.Data.DataSet

        ' Ouverture/traitement de la transaction
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Sablier)

        If Not Global.VELRELIA.Global.Variables.BDD.Open() Then
            MessageBox.Show(Global.VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo FinTransfert
        End If
        If Not Global.VELRELIA.Global.Variables.BDD.BeginTransaction(False) Then
            MessageBox.Show(Global.VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo FinTransfert
        End If

        ' Appel des fonctions
        LibelleDC = "Vir." & IIf(_TypeTransfert = Global.VELRELIA.Global.Journal.TypeTransf.Dcr, " Vers ELRETRA", "Int.") & " pour lui-même "
        LibelleDepuis = "Vir." & IIf(_TypeTransfert = Global.VELRELIA.Global.Journal.TypeTransf.Dcr, " Vers ELRETRA", "Int.") & " depuis lui-même "
        ' On appelle les débits des Collectivités
        For Each MyRow In grdMultipleHote.Rows
            ' Rows hidden by a filter are neither posted nor counted by
            ' CalculTotalTransfertMultiple. The nested tests then skip rows whose amount is
            ' Nothing, DBNull, 0 or negative.
            If Not MyRow.IsFilteredOut Then
                ' On teste que la grille possède un montant
                If Not MyRow.Cells("Montant").Value Is Nothing Then
                    ' On teste que le montant ne soit pas vide
                    If Not IsDBNull(MyRow.Cells("Montant").Value) Then
                        ' On teste que le montant soit plus grand que 0
                        If MyRow.Cells("Montant").Value > 0 Then
                            ' Récupération du nouveau numéro de pièce
                            DsDernierNumero = New System.Data.DataSet
                            ' The piece number is fetched per row, inside the open transaction.
                            ' Every entry written for that row, in both stages, shares this one
                            ' number.
                            If Not Global.VELRELIA.Global.Variables.BDD.ExecuteStoredProcedure("SELECT NextValeur('Journal_Piece')", DsDernierNumero, False) Then
                                MessageBox.Show(Global.VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                GoTo FinTransfert
                            End If
                            ' <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<< Le n°de pièce >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
                            piece = DsDernierNumero.Tables(0).Rows(0).Item(0)

                            ' The hidden cells filled by AjouteHotesMultiple supply the host and
                            ' its mode. Each is converted implicitly to Integer.
                            cMHote_Id = MyRow.Cells("Hote_Id").Value
                            cMHote_Mode = MyRow.Cells("Hote_Mode").Value

                            cCompteDebit_Id = CInt(MyRow.Cells("CompteDebit_Id").Value)

                            cMMontant = Global.VELRELIA.Conversion.Convert.AmountToInteger(MyRow.Cells("Montant").Value)


                            ' ********************** Opérations dans le Journal ************************
                            ' INSERTION Débit collectivité et Journal
                            ' Affectation des derniers espaces n° d'écriture de la séance lors de l'insert dans le journal
                            If Global.VELRELIA.Global.Journal.InsertDebitJournal(cMHote_Id, piece, cMMontant, cMHote_Mode, Global.VELRELIA.Global.Acte._Vir_depuisCollectivite, LibelleDC, cDateDuJour, cCompteDebit_Id, 31683, 0) < 1 Then
                                GoTo FinTransfert
                            End If
                            ' Création de l'événement sur la fiche de la collectivité
                            Global.VELRELIA.Global.Evenement.SetEvenFiche(cMHote_Id, Global.VELRELIA.Global.Acte._Vir_depuisCollectivite, LibelleDC & " de " & MyRow.Cells("Montant").Value)

                            ' INSERTION Crédit collectivité et Journal
                            ' Affectation des derniers espaces n° d'écriture de la séance lors de l'insert dans le journal
                            If Global.VELRELIA.Global.Journal.InsertCreditJournal(cMHote_Id, piece, cMMontant, cMHote_Mode, Global.VELRELIA.Global.Acte._Vir_depuisCollectivite, LibelleDC, cDateDuJour, 0, 31683, 0) < 1 Then
                                GoTo FinTransfert
                            End If
                            ' ********************** Opérations dans le Journal ***********************

                            Select Case _TypeTransfert
                                Case Global.VELRELIA.Global.Journal.TypeTransf.Interne
                                    ' INSERTION Débit collectivité et Journal
                                    ' Affectation des derniers espaces n° d'écriture de la séance lors de l'insert dans le journal
                                    If Global.VELRELIA.Global.Journal.InsertDebitJournal(cMHote_Id, piece, cMMontant, cMHote_Mode, Global.VELRELIA.Global.Acte._Vir_depuisCollectivite, LibelleDepuis, cDateDuJour, 0, 31683, 0) < 1 Then
                                        GoTo FinTransfert
                                    End If

                                    ' INSERTION Crédit collectivité et Journal
                                    ' Affectation des derniers espaces n° d'écriture de la séance lors de l'insert dans le journal
                                    cCompteCredit_Id = MyRow.Cells("CompteCredit_Id").Value
                                    ' nbErreur holds the insert's return value. In the Dcr branch
                                    ' the same value is passed as the first argument of
                                    ' InsertJournalCreance, which ties that journal entry to the
                                    ' creance.
                                    nbErreur = Global.VELRELIA.Global.Journal.InsertCreditJournal(cMHote_Id, piece, cMMontant, cMHote_Mode, Global.VELRELIA.Global.Acte._Vir_depuisCollectivite, LibelleDepuis, cDateDuJour, cCompteCredit_Id, 31683, 0)
                                    If nbErreur < 1 Then
                                        GoTo FinTransfert
                                    End If
                                Case Global.VELRELIA.Global.Journal.TypeTransf.Dcr
                                    ' ********************** Opérations dans le Journal ************************
                                    ' Affectation de la créance
                                    cIdCreance = CType(MyRow.Cells("Creance_Id").Value, Integer)

                                    ' Traitement du débit et du crédit
                                    Dim Creance_DcrPai As Integer = 0
                                    Dim Creance_CptRec As Integer = 0
                                    Dim Creance_DcrPai_Cred As Integer = 0
                                    Dim Creance_CptRec_Cred As Integer = 0
                                    ' The four variables start at 0 and are then read as the
                                    ' accounts and adjustment used below. If preparing the split
                                    ' fails, the row is abandoned through FinTransfert.
                                    If Not Global.VELRELIA.Global.ELRETRA.PreparerRepartitionEncaissELRETRA(cIdCreance, cMHote_Id, Creance_DcrPai, Creance_CptRec, Creance_DcrPai_Cred, Creance_CptRec_Cred) Then
                                        GoTo FinTransfert
                                    End If

                                    ' Creance_CptRec is used negated, so a negative value is the
                                    ' amount still owed on the debt. The debt part is capped at
                                    ' that amount. For example, with an amount of 5000 and
                                    ' Creance_CptRec = -3000, PaiementElretra is 3000 and
                                    ' PaiementCompte is 2000. When Creance_CptRec is 0,
                                    ' PaiementElretra is 0 and the whole amount goes to
                                    ' PaiementCompte.
                                    Dim PaiementElretra As Integer = Math.Min(cMMontant, -Creance_CptRec)
                                    ' PaiementElretra + PaiementCompte always equals cMMontant, so the
                                    ' two branches below together post exactly the row amount.
                                    Dim PaiementCompte As Integer = cMMontant - PaiementElretra

                                    ' Création du paiement ELRETRA
                                    If PaiementElretra > 0 Then
                                        ' Création du paiement dans le journal
                                        nbErreur = Global.VELRELIA.Global.Journal.InsertDebitJournal(cMHote_Id, piece, PaiementElretra, cMHote_Mode, Global.VELRELIA.Global.Acte._Vir_depuisCollectivite, LibelleDepuis, cDateDuJour, 0, 31683, 0)
                                        If nbErreur < 1 Then
                                            GoTo FinTransfert
                                        End If
                                        ' Création du paiement dans le suivi de la créance
                                        If Global.VELRELIA.Global.ELRETRA.InsertJournalCreance(nbErreur, cIdCreance, 0, 0) < 1 Then
                                            GoTo FinTransfert
                                        End If

                                        ' Création du crédit ELRETRA
                                        ' Création du crédit dans le journal
                                        nbErreur = Global.VELRELIA.Global.Journal.InsertCreditJournal(cMHote_Id, piece, PaiementElretra, cMHote_Mode, Global.VELRELIA.Global.Acte._Vir_depuisCollectivite, LibelleDepuis, cDateDuJour, Creance_DcrPai, 31683, 0)
                                        If nbErreur < 1 Then
                                            GoTo FinTransfert
                                        End If
                                        ' Création du crédit dans le suivi de la créance
                                        If Global.VELRELIA.Global.ELRETRA.InsertJournalCreance(nbErreur, cIdCreance, 0, 0) < 1 Then
                                            GoTo FinTransfert
                                        End If
                                    End If

                                    ' Création du paiement du solde du crédit commercial
                                    If PaiementCompte > 0 Then
                                        ' Création du paiement dans le journal
                                        nbErreur = Global.VELRELIA.Global.Journal.InsertDebitJournal(cMHote_Id, piece, PaiementCompte, cMHote_Mode, Global.VELRELIA.Global.Acte._Vir_depuisCollectivite, LibelleDepuis, cDateDuJour, 0, 31683, 0)
                                        If nbErreur < 1 Then
                                            GoTo FinTransfert
                                        End If
                                        ' Création du paiement dans le suivi de la créance
                                        If Global.VELRELIA.Global.ELRETRA.InsertJournalCreance(nbErreur, cIdCreance, 0, 0) < 1 Then
                                            GoTo FinTransfert
                                        End If

                                        ' Création du crédit ELRETRA
                                        ' Création du credit dans le journal
                                        nbErreur = Global.VELRELIA.Global.Journal.InsertCreditJournal(cMHote_Id, piece, PaiementCompte, cMHote_Mode, Global.VELRELIA.Global.Acte._Vir_depuisCollectivite, LibelleDepuis, cDateDuJour, Creance_DcrPai_Cred, 31683, 0)
                                        If nbErreur < 1 Then
                                            GoTo FinTransfert
                                        End If
                                        ' Création du solde du crédit commercial
                                        If Global.VELRELIA.Global.ELRETRA.InsertJournalCreance(nbErreur, cIdCreance, 0, Creance_CptRec_Cred) < 1 Then
                                            GoTo FinTransfert
                                        End If
                                    End If

                                    ' ******************* Reequilibrage de la créance *************************************
                                    If Not Global.VELRELIA.Global.ELRETRA.ReequilibrerCreance(cIdCreance) Then
                                        Return False
                                    End If
                            End Select

                            ' **** Création de l'événement sur la fiche de la collectivité
                            Global.VELRELIA.Global.Evenement.SetEvenFiche(cMHote_Id, Global.VELRELIA.Global.Acte._Vir_depuisCollectivite, LibelleDepuis & " de " & MyRow.Cells("Montant").Value)
                        End If
                    End If
                End If
            End If
        Next

        ' Consolidation de la transaction
        If Not Global.VELRELIA.Global.Variables.BDD.CommitTransaction(False) Then
            MessageBox.Show(Global.VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo FinTransfert
        End If
        ' If Close fails after a successful commit, the method still returns False, because
        ' ResultatOK is set only after the close.
        If Not Global.VELRELIA.Global.Variables.BDD.Close() Then
            MessageBox.Show(Global.VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo FinTransfert
        End If

        ResultatOK = True

' This is the single exit for success and for every jump. It restores the default cursor and
' returns ResultatOK, which is still False unless the commit and close both succeeded.
FinTransfert:
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)

        Return ResultatOK
    End Function

    ' Fonction permettant de calculer le total des montants à transferer
    Private Sub CalculTotalTransfertMultiple()
        Dim MyRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim TotalMontant As Double = 0

        For Each MyRow In grdMultipleHote.Rows
            ' Test si la ligne n'est pas filtrée
            If Not MyRow.IsFilteredOut Then
                ' Test si la cellule contient bien une valeur numérique
                If IsNumeric(MyRow.Cells("Montant").Text) Then
                    ' Addition du montant
                    TotalMontant = TotalMontant + MyRow.Cells("Montant").Text
                End If
            End If
        Next

        ' The Double total is converted implicitly to text for the label, with no fixed number of
        ' decimals.
        lblTotalMultiple.Text = TotalMontant
    End Sub

#End Region

End Class
