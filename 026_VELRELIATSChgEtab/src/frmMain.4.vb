' Prepares and checks the host grid used to move people from a source establishment to a
' destination one. ModifGridHote lays out both grid bands, then walks every source row and matches
' it against the "Destination" table by name or by a non-blank INE. Unmatched rows are deleted,
' duplicates are flagged, source account ids are set per host type, and balances fetched from the
' journal are filled in. It then drops destination rows that no source row claimed, commits the
' data and rebinds the grid. IsSaisieValideInfos and IsSaisieValideGrid check the user's choices
' before a transfer, and the grid check relies on IsAuMoins1DonneeATransferer; TraitementAnnule is
' polled at several points so the work can stop and clear the grid.
Option Strict Off
Option Explicit On

Imports System.Resources
Imports Infragistics
Imports VELRELIA.Forms

Partial Public Class frmMain
    Inherits Forms.PopupTS

#Region " Compte utilisés "

#End Region

#Region " GRID HOTE "

    ''' <summary>
    ''' Expects grdHote to be bound to a DataSet holding a "Destination" table, with band 0 for
    ''' hosts and band 1 as the child band. Steps run in a fixed order: layout, matching, balances,
    ''' cleanup, commit, rebind. The Cpt_*_Source fields it reads during matching must already hold
    ''' the account ids to assign.
    ''' </summary>
    Private Sub ModifGridHote()

        Dim BandHote As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim BandOnglet As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim nCouleur As Color

        BandHote = grdHote.Bands(0)
        BandOnglet = grdHote.Bands(1)

        'Libellé de l'entête
        For Each Col As Win.UltraWinGrid.UltraGridColumn In BandHote.Columns
            ' Each caption is looked up in the resource manager under "<form name>.<column key>",
            ' so a new column needs a matching resource entry.
            Col.Header.Caption = rmLibelle.GetString(Me.Name & "." & Col.Key)
            Col.CellActivation = Win.UltraWinGrid.Activation.NoEdit
            ' Every column starts hidden and read-only; only the columns listed below are shown
            ' again, and only "select" becomes editable.
            Col.Hidden = True
        Next
        For Each Col As Win.UltraWinGrid.UltraGridColumn In BandOnglet.Columns
            Col.Header.Caption = rmLibelle.GetString(Me.Name & "." & Col.Key)
            Col.CellActivation = Win.UltraWinGrid.Activation.NoEdit
            Col.Hidden = True
        Next
        BandHote.Columns("select").Header.Caption = ""

        'Colonnes modifiables
        BandHote.Columns("select").CellActivation = Win.UltraWinGrid.Activation.AllowEdit

        'VISIBLE
        BandHote.Columns("select").Hidden = False
        BandHote.Columns("Hote_Elenom").Hidden = False
        BandHote.Columns("Hote_Elepre").Hidden = False
        BandHote.Columns("Division_DivCod").Hidden = False
        BandHote.Columns("Regime_Lib").Hidden = False
        BandHote.Columns("HoteInfos_Ine").Hidden = False
        BandHote.Columns("Hote_Carte").Hidden = False
        BandHote.Columns("Hote_Carte2").Hidden = False
        BandHote.Columns("Responsable").Hidden = False
        BandHote.Columns("Responsable_Bis").Hidden = False
        BandHote.Columns("Hote_Elecom").Hidden = False
        BandHote.Columns("Hote_Mode").Hidden = False
        BandHote.Columns("NbRIB").Hidden = False
        ' Each balance column is shown only while its matching balance check box is visible, so
        ' both stay in step.
        BandHote.Columns("Solde_Self").Hidden = Not (chkSoldeSelf.Visible)
        BandHote.Columns("Solde_Photocopie").Hidden = Not (chkSoldePhotocopie.Visible)
        BandHote.Columns("Solde_Cafeteria").Hidden = Not (chkSoldeCafeteria.Visible)
        BandHote.Columns("Solde_Acces").Hidden = Not (chkSoldeAcces.Visible)

        BandOnglet.Columns("Hote_Elenom").Hidden = False
        BandOnglet.Columns("Hote_Elepre").Hidden = False
        BandOnglet.Columns("Division_DivCod").Hidden = False
        BandOnglet.Columns("Regime_Lib").Hidden = False
        BandOnglet.Columns("HoteInfos_Ine").Hidden = False
        BandOnglet.Columns("Hote_Carte").Hidden = False
        BandOnglet.Columns("Hote_Carte2").Hidden = False
        BandOnglet.Columns("Responsable").Hidden = False
        BandOnglet.Columns("Responsable_Bis").Hidden = False
        BandOnglet.Columns("Hote_Elecom").Hidden = False
        BandOnglet.Columns("Hote_Mode").Hidden = False
        BandOnglet.Columns("NbRIB").Hidden = False

        'MODE D'AFFICHAGE DE LA LISTE DEROULANTE
        BandHote.Columns("Hote_Elecom").ValueList = [Global].Liste.ListeTypeHote()
        ' Hote_Elecom holds a host-type code; the value list shows the code as text, and the
        ' drop-down button appears only on the active cell.
        BandHote.Columns("Hote_Elecom").Style = Win.UltraWinGrid.ColumnStyle.DropDownList
        BandHote.Columns("Hote_Elecom").ButtonDisplayStyle = Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        BandOnglet.Columns("Hote_Elecom").ValueList = [Global].Liste.ListeTypeHote()
        BandOnglet.Columns("Hote_Elecom").Style = Win.UltraWinGrid.ColumnStyle.DropDownList
        BandOnglet.Columns("Hote_Elecom").ButtonDisplayStyle = Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        'MODE D'AFFICHAGE DE LA LISTE DEROULANTE
        BandHote.Columns("Hote_Mode").ValueList = [Global].Liste.ListeMode()
        ' Hote_Mode is handled like Hote_Elecom, with its codes shown through the mode list.
        BandHote.Columns("Hote_Mode").Style = Win.UltraWinGrid.ColumnStyle.DropDownList
        BandHote.Columns("Hote_Mode").ButtonDisplayStyle = Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        BandOnglet.Columns("Hote_Mode").ValueList = [Global].Liste.ListeMode()
        BandOnglet.Columns("Hote_Mode").Style = Win.UltraWinGrid.ColumnStyle.DropDownList
        BandOnglet.Columns("Hote_Mode").ButtonDisplayStyle = Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        'ALIGNEMENT DES COLONNES
        BandHote.Columns("Hote_Carte").CellAppearance.TextHAlign = Win.HAlign.Right
        BandHote.Columns("NbRIB").CellAppearance.TextHAlign = Win.HAlign.Right
        BandOnglet.Columns("Hote_Carte").CellAppearance.TextHAlign = Win.HAlign.Right
        BandOnglet.Columns("NbRIB").CellAppearance.TextHAlign = Win.HAlign.Right

        'Modif la colone Compte
        InitComptes()

        BandHote.Columns("Solde_Self").CellAppearance.TextHAlign = Win.HAlign.Right
        ' The mask allows a sign, nine integer digits in groups of three and two decimals;
        ' IncludeLiterals keeps the spaces and point in the cell value.
        BandHote.Columns("Solde_Self").MaskInput = "-nnn nnn nnn.nn"
        BandHote.Columns("Solde_Self").MaskDataMode = Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals

        BandHote.Columns("Solde_Photocopie").CellAppearance.TextHAlign = Win.HAlign.Right
        BandHote.Columns("Solde_Photocopie").MaskInput = "-nnn nnn nnn.nn"
        BandHote.Columns("Solde_Photocopie").MaskDataMode = Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals

        BandHote.Columns("Solde_Cafeteria").CellAppearance.TextHAlign = Win.HAlign.Right
        BandHote.Columns("Solde_Cafeteria").MaskInput = "-nnn nnn nnn.nn"
        BandHote.Columns("Solde_Cafeteria").MaskDataMode = Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals

        BandHote.Columns("Solde_Acces").CellAppearance.TextHAlign = Win.HAlign.Right
        BandHote.Columns("Solde_Acces").MaskInput = "-nnn nnn nnn.nn"
        BandHote.Columns("Solde_Acces").MaskDataMode = Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals

        ' A cancel requested during layout stops here, before any matching, and leaves an empty
        ' grid with the progress bar hidden.
        If TraitementAnnule Then
            grdHote.ProgressBar.Visible = False
            grdHote.Clear()
            Exit Sub
        End If

        ' Progress is Decimal so that the fractional steps of 100 / nRows add up without being cut
        ' off at each row.
        Dim Progress As Decimal = 0
        grdHote.ProgressBar.Position = CInt(Progress)
        grdHote.ProgressBar.Visible = True


        Dim rows() As System.Data.DataRow

        Dim HoteChaine As String = ""
        Dim ListeCptSoldeOk As String
        Dim resSolde As System.Data.DataSet

        Try

            Dim result As Boolean = False

            Dim tbl As System.Data.DataTable

            ' tbl holds the destination establishment's hosts, which every source row is matched
            ' against.
            tbl = CType(grdHote.DataSource, System.Data.DataSet).Tables("Destination")

            Dim res() As System.Data.DataRow

            Dim nRows As Integer = grdHote.Rows.Count

            ' The loop runs backwards because unmatched rows are deleted inside it; going from the
            ' end keeps the indexes of rows not yet visited valid.
            For irow As Integer = grdHote.Rows.Count - 1 To 0 Step -1
                Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow = grdHote.Rows(irow)

                result = False
                ' A destination row matches on an equal NOM_PRENOM, or on the same INE when its
                ' own INE is not blank. A blank destination INE never matches by INE alone.
                ' ToTxtBDD turns the cell text into a literal for the filter expression.
                res = tbl.Select("NOM_PRENOM = " & Conversion.Convert.ToTxtBDD(Row.Cells("NOM_PRENOM").Text) & " OR ( TRIM(HoteInfos_Ine) <> '' AND HoteInfos_Ine = " & Conversion.Convert.ToTxtBDD(Row.Cells("HoteInfos_Ine").Text) & ")")
                If res.Length > 0 Then
                    result = True
                    ' HoteChaine collects the ids of matched source rows, for example "12,57,".
                    ' The trailing comma is trimmed before the balance query.
                    HoteChaine &= Row.Cells("Hote_Id").Value & ","

                    ' Gestion des doublons : on vérifie ue la bonne personne soit accrochée.
                    For Each eleve As DataRow In res
                        ' The first source row to match a destination row claims it through
                        ' Hote_Id_Source. If another source row already claimed it, both that row
                        ' and the current one are flagged Doublon.
                        If IsDBNull(eleve("Hote_Id_Source")) Then
                            eleve("Hote_Id_Source") = Row.Cells("Hote_Id").Value
                        Else
                            For Each colRow As Infragistics.Win.UltraWinGrid.UltraGridRow In grdHote.Rows
                                If colRow.Cells("Hote_Id").Value = eleve("Hote_Id_Source") Then
                                    colRow.Cells("Doublon").Value = True
                                    Row.Cells("Doublon").Value = True
                                End If
                            Next
                        End If

                        ' A source row keeps the first destination id it matches. A second match,
                        ' for example one by name and another by INE, flags it Doublon.
                        If IsDBNull(Row.Cells("Hote_Id_Dest").Value) Then
                            Row.Cells("Hote_Id_Dest").Value = eleve("Hote_Id")
                        Else
                            Row.Cells("Doublon").Value = True
                        End If
                    Next
                End If

                If TraitementAnnule Then
                    ' Exit Try leaves the loop without reaching the Catch; the cancel check after
                    ' the Try then hides the progress bar and clears the grid.
                    Exit Try
                End If

                If result = False Then
                    Row.Hidden = True
                    ' Rows with no destination counterpart are hidden and deleted without a
                    ' prompt. Their data rows become final at AcceptChanges further down.
                    Row.Delete(False)

                Else
                    ' For a matched row, the configured source account ids are copied into the
                    ' Cpt_* cells according to the host type. An id of zero or less leaves the
                    ' cell as it is, and other host types are left untouched.
                    Select Case CInt(Row.Cells("Hote_Elecom").Value)
                        Case [Global].TypeHote.Eleve
                            If Cpt_Self_Elv_Source > 0 Then
                                Row.Cells("Cpt_Self").Value = Cpt_Self_Elv_Source
                            End If

                            If Cpt_Photocopie_Elv_Source > 0 Then
                                Row.Cells("Cpt_Photocopie").Value = Cpt_Photocopie_Elv_Source
                            End If

                            If Cpt_Cafeteria_Elv_Source > 0 Then
                                Row.Cells("Cpt_Cafeteria").Value = Cpt_Cafeteria_Elv_Source
                            End If

                            If Cpt_Acces_Elv_Source > 0 Then
                                Row.Cells("Cpt_Acces").Value = Cpt_Acces_Elv_Source
                            End If

                        Case [Global].TypeHote.Commensal
                            If Cpt_Self_Com_Source > 0 Then
                                Row.Cells("Cpt_Self").Value = Cpt_Self_Com_Source
                            End If

                            If Cpt_Photocopie_Com_Source > 0 Then
                                Row.Cells("Cpt_Photocopie").Value = Cpt_Photocopie_Com_Source
                            End If

                            If Cpt_Cafeteria_Com_Source > 0 Then
                                Row.Cells("Cpt_Cafeteria").Value = Cpt_Cafeteria_Com_Source
                            End If

                            If Cpt_Acces_Com_Source > 0 Then
                                Row.Cells("Cpt_Acces").Value = Cpt_Acces_Com_Source
                            End If

                        Case [Global].TypeHote.Stagiaire
                            If Cpt_Self_Stg_Source > 0 Then
                                Row.Cells("Cpt_Self").Value = Cpt_Self_Stg_Source
                            End If

                            If Cpt_Photocopie_Stg_Source > 0 Then
                                Row.Cells("Cpt_Photocopie").Value = Cpt_Photocopie_Stg_Source
                            End If

                            If Cpt_Cafeteria_Stg_Source > 0 Then
                                Row.Cells("Cpt_Cafeteria").Value = Cpt_Cafeteria_Stg_Source
                            End If

                            If Cpt_Acces_Stg_Source > 0 Then
                                Row.Cells("Cpt_Acces").Value = Cpt_Acces_Stg_Source
                            End If
                    End Select
                    ' Hosts marked as deleted are shown in light gray so they stand apart from
                    ' active ones.
                    If CBool(Row.Cells("Hote_Supprime").Value) Then
                        Row.Appearance.ForeColor = Color.LightGray
                    Else
                        Row.Appearance.ForeColor = nCouleur
                    End If
                End If

                ' nRows is taken before any deletion, so the sum reaches 100 after the last row;
                ' with 8 rows each step adds 12.5. The bar only moves once the sum passes its
                ' position by more than 1, which limits redraws. With no rows the loop never runs,
                ' so nothing is divided.
                Progress += (100 / nRows)
                If Progress > (grdHote.ProgressBar.Position + 1) Then
                    grdHote.ProgressBar.Position = CInt(Progress)
                    grdHote.ProgressBar.LabelMessage = Progress.ToString("0.0") & "%"
                End If
            Next

        Catch ex As Exception
            ' After an error the message is shown and the grid cleared, but the method goes on
            ' with the steps below.
            AfficherErreur(ex.Message)
            grdHote.Clear()
        End Try

        If TraitementAnnule Then
            grdHote.ProgressBar.Visible = False
            grdHote.Clear()
            Exit Sub
        End If

        ' Balances are requested only when both the matched host list and the account list are
        ' non-empty. Otherwise resSolde stays Nothing and balance filling is skipped for every
        ' row.
        ListeCptSoldeOk = GetListeComptesUtilises(True)

        HoteChaine = HoteChaine.Trim(New Char() {","c})

        resSolde = Nothing
        If HoteChaine.Length > 0 AndAlso ListeCptSoldeOk.Length > 0 Then
            ' The first table of the result is searched below by Hote_Id and Compte_Id and must
            ' hold a SoldeCompte column.
            resSolde = [Global].Journal.GetSoldeCompteTable(ListeCptSoldeOk, HoteChaine, Date.MinValue, Nothing, Nothing)
        End If

        ' The colouring helpers run after matching, so they only see rows that survived the
        ' deletions.
        AppliquerCouleurCarte()
        AppliquerCouleurIdentite()
        AppliquerCouleurResponsables()
        AppliquerCouleurRib()
        AppliquerCouleurSoldeSelf()
        AppliquerCouleurSoldePhotocopie()
        AppliquerCouleurSoldeCafeteria()
        AppliquerCouleurSoldeAcces()

        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In grdHote.Rows
            ' Already-transferred rows are painted cyan, unselected and given a warning tooltip.
            If CBool(row.Cells("DejaTransfere").Value) Then
                row.Appearance.BackColor = Color.Cyan
                row.Cells("Select").Value = False
                row.ToolTipText = "Cette personne a déjà été transférée vers un autre établissement." & ControlChars.CrLf & _
                                  "Il est fortement DECONSEILLE de retransférer ses informations."
            End If

            ' The duplicate check comes second, so a row that is both already transferred and a
            ' duplicate ends up red and shows the duplicate tooltip.
            If CBool(row.Cells("Doublon").Value) Then
                row.Appearance.BackColor = Color.Red
                row.Cells("Select").Value = False
                row.ToolTipText = "Un risque de doublon a été détecté. Cette personne a un homonyme (ou très ressemblant) dans son ancien établissement ou dans son nouveau." & ControlChars.CrLf & _
                                  "Vous devrez gérer le changement d'établissement de cette personne manuellement."
            End If

            ' SOLDES
            If row.IsFilteredOut OrElse row.Hidden OrElse resSolde Is Nothing Then
                Continue For
            End If

            ' Balances are filled only for visible rows when resSolde exists. A non-zero account
            ' id looks up the (host, account) pair and converts the first hit with
            ' AmountToDecimal; with no hit the balance is set to 0, and an account id of 0 leaves
            ' the balance cell unchanged.
            If (row.Cells("Cpt_Self").Value <> 0) Then
                rows = resSolde.Tables(0).Select("Hote_Id = " & row.Cells("Hote_Id").Value & " AND Compte_Id = " & row.Cells("Cpt_Self").Value)
                If rows.Length > 0 Then
                    row.Cells("Solde_Self").Value = Conversion.Convert.AmountToDecimal(rows(0)("SoldeCompte"))
                Else
                    row.Cells("Solde_Self").Value = 0
                End If
            End If

            If (row.Cells("Cpt_Photocopie").Value <> 0) Then
                rows = resSolde.Tables(0).Select("Hote_Id = " & row.Cells("Hote_Id").Value & " AND Compte_Id = " & row.Cells("Cpt_Photocopie").Value)
                If rows.Length > 0 Then
                    row.Cells("Solde_Photocopie").Value = Conversion.Convert.AmountToDecimal(rows(0)("SoldeCompte"))
                Else
                    row.Cells("Solde_Photocopie").Value = 0
                End If
            End If

            If (row.Cells("Cpt_Cafeteria").Value <> 0) Then
                rows = resSolde.Tables(0).Select("Hote_Id = " & row.Cells("Hote_Id").Value & " AND Compte_Id = " & row.Cells("Cpt_Cafeteria").Value)
                If rows.Length > 0 Then
                    row.Cells("Solde_Cafeteria").Value = Conversion.Convert.AmountToDecimal(rows(0)("SoldeCompte"))
                Else
                    row.Cells("Solde_Cafeteria").Value = 0
                End If
            End If

            If (row.Cells("Cpt_Acces").Value <> 0) Then
                rows = resSolde.Tables(0).Select("Hote_Id = " & row.Cells("Hote_Id").Value & " AND Compte_Id = " & row.Cells("Cpt_Acces").Value)
                If rows.Length > 0 Then
                    row.Cells("Solde_Acces").Value = Conversion.Convert.AmountToDecimal(rows(0)("SoldeCompte"))
                Else
                    row.Cells("Solde_Acces").Value = 0
                End If
            End If
        Next


        Dim Table As System.Data.DataTable
        Dim i As Integer

        ' Supprimer toutes les lignes non pertinentes.
        Table = CType(grdHote.DataSource, System.Data.DataSet).Tables("Destination")
        ' Destination rows that no source row claimed still have a null Hote_Id_Source and are
        ' removed. The backward loop keeps the indexes valid while removing.
        For i = Table.Rows.Count - 1 To 0 Step -1
            If IsDBNull(Table.Rows(i)("Hote_Id_Source")) Then
                Table.Rows.RemoveAt(i)
            End If
        Next i

        StopAnnulation()
        GererCocheFiltre()
        grdHote.ProgressBar.Visible = False

        grdHote.AllowColSizing = Win.UltraWinGrid.AllowColSizing.Free

        BandHote.Columns("Select").MinWidth = 30
        BandHote.Columns("Select").MaxWidth = 30
        BandHote.Columns("Hote_EleNom").Width = 110
        BandHote.Columns("Hote_ElePre").Width = 110

        BandOnglet.Columns("Hote_EleNom").Width = 123
        BandOnglet.Columns("Hote_ElePre").Width = 110

        grdHote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None

        ' AcceptChanges on both tables makes the deletions, Doublon flags and balances the new
        ' baseline instead of pending changes.
        CType(grdHote.DataSource, System.Data.DataSet).Tables(0).AcceptChanges()
        CType(grdHote.DataSource, System.Data.DataSet).Tables(1).AcceptChanges()

        grdHote.UpdateData()

        ' The search column and the selection column are set before DataBind, which rebuilds the
        ' grid from the cleaned data.
        grdHote.ColToSearch = "Hote_EleNom"
        grdHote.SetSelectColonne("Select")
        grdHote.DataBind()

        grdHote.Pyjama()

    End Sub

#End Region

#Region " CONTROLES DES DONNEES "

    ''' <summary>
    ''' Vérifie le choix des établissements source et destination
    ''' </summary>
    Private Function IsSaisieValideInfos() As Boolean
        ' Exit Function leaves the Boolean result at its default False. Each failure shows a
        ' message and moves focus to a nearby control.
        If cboEtabSource.Value Is Nothing Then
            MessageBox.Show("Veuillez sélectionner un établissement source.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.SelectNextControl(lblDescription, True, True, True, False)
            Exit Function
        End If

        If cboEtabDest.Value Is Nothing Then
            MessageBox.Show("Veuillez sélectionner un établissement de destination.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.SelectNextControl(filterHote, True, True, True, False)
            Exit Function
        End If

        ' Choosing the same establishment on both sides is refused, since a transfer must go to a
        ' different one.
        If cboEtabSource.Value = cboEtabDest.Value Then
            MessageBox.Show("Veuillez choisir un établissement de destination différent de l'établissement source.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.SelectNextControl(filterHote, True, True, True, False)
            Exit Function
        End If

        Return True
    End Function

    ''' <summary>
    ''' Vérifie la sélection des personnes et des informations à transférer
    ''' </summary>
    Private Function IsSaisieValideGrid() As Boolean

        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim s As String
        Dim i As Integer
        Dim result As Boolean

        ' With no selected person the check fails at once, before any confirmation is asked.
        If grdHote.NbSelect = 0 Then
            MessageBox.Show("Veuillez sélectionner au moins 1 personne dans la tableau.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            grdHote.Focus()
            Exit Function
        End If

        ' Only visible, selected, already-transferred rows trigger the warning, and it is asked
        ' once for all of them. Yes leaves the loop and No makes the check fail.
        For Each row In grdHote.Rows
            If row.IsFilteredOut OrElse row.Hidden Then
                i = 0
            Else
                i = 1
            End If

            If Not (i = 1) OrElse
               Not CBool(row.Cells("Select").Value) OrElse
               Not CBool(row.Cells("DejaTransfere").Value) OrElse
               Not CBool(row.Cells("select").Value) Then
                Continue For
            End If

            s = "ATTENTION :" & ControlChars.CrLf
            s &= ControlChars.CrLf
            s &= "Vous avez choisi de retransférer des personnes qui l'ont déjà été." & ControlChars.CrLf
            s &= ControlChars.CrLf
            s &= "Etes-vous sûr de vouloir continuer ?"
            result = (MessageBox.Show(s, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = DialogResult.Yes)
            If result Then
                Exit For
            Else
                Return False
            End If
        Next

        ' Si le traitement des soldes est demandé : ON LE DEMANDE
        If (chkSoldeSelf.Checked OrElse chkSoldePhotocopie.Checked OrElse chkSoldeCafeteria.Checked OrElse chkSoldeAcces.Checked) Then
            ' When any balance box is checked, the user is asked to confirm. Yes requires
            ' Passe.Hyper.IsHyperOk; if that fails, all four balance boxes are unchecked but
            ' validation goes on. No also unchecks them, and Cancel makes the check fail.
            s = "ATTENTION :" & ControlChars.CrLf
            s &= ControlChars.CrLf
            s &= "Vous avez choisi de transférer également les soldes." & ControlChars.CrLf
            s &= ControlChars.CrLf
            s &= "Cette opération nécessite un mot de passe supplémentaire à" & ControlChars.CrLf
            s &= "demander auprès du service technique (disponible au 01.23.45.67.89)." & ControlChars.CrLf
            s &= ControlChars.CrLf
            s &= "Voulez-vous importer les soldes ?"
            Select Case MessageBox.Show(s, Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                Case DialogResult.Yes
                    ' On vérifie que l'on à le droit de traiter les soldes
                    If Passe.Hyper.IsHyperOk() = False Then
                        MessageBox.Show("Mot de passe erroné : les soldes ne seront pas récupérés", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        chkSoldeSelf.Checked = False
                        chkSoldePhotocopie.Checked = False
                        chkSoldeCafeteria.Checked = False
                        chkSoldeAcces.Checked = False
                        grpSelection.Refresh()
                    End If

                Case DialogResult.No
                    chkSoldeSelf.Checked = False
                    chkSoldePhotocopie.Checked = False
                    chkSoldeCafeteria.Checked = False
                    chkSoldeAcces.Checked = False
                    grpSelection.Refresh()

                Case DialogResult.Cancel
                    Return False
            End Select
        End If

        ' This runs after the balance boxes may have been unchecked. For example, if only
        ' chkSoldeSelf was checked and the user answered No, nothing is left to transfer and
        ' validation fails here.
        If Not IsAuMoins1DonneeATransferer() Then
            MessageBox.Show("Veuillez sélectionner au moins 1 information à transférer d'un établissement à l'autre.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            grdHote.Focus()
            Exit Function
        End If

        Return True

    End Function

    ''' <summary>
    ''' True as soon as any of the eight data check boxes (card, RIB, identity, guardians or one of
    ''' the four balances) is checked.
    ''' </summary>
    Private Function IsAuMoins1DonneeATransferer() As Boolean
        If chkCarte.Checked OrElse chkRib.Checked OrElse chkIdentite.Checked OrElse chkResponsables.Checked OrElse chkSoldeSelf.Checked _
           OrElse chkSoldePhotocopie.Checked OrElse chkSoldeCafeteria.Checked OrElse chkSoldeAcces.Checked Then
            Return True
        End If
        Return False
    End Function

#End Region

End Class
