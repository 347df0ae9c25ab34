' Event handlers and helpers for the data pages of the import wizard's main form. They delete
' chosen hosts in one database transaction, open the tariff and host-list dialogs, drive the
' preview grid and build a command line equal to the current import. The final step copies the
' visible preview rows into oImport._dtImportFinal and checks them for the chosen data type. For
' the three period-based types it also holds an ELRETRA receivable lock around that check and the
' import. It then runs modFunctions.Import, shows the report and exits. Preview state is shared
' through iSelection, iSelectionTotal, bFiltre, cptFiche and Step11.ATraiter.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Microsoft.VisualBasic.CompilerServices
Imports VELRELIA.Affichage
Imports VELRELIA.Forms
Imports VELRELIA.Global
Imports VELRELIA.Divers
Imports VELRELIA.Database
Imports VELRELIA.TSResto
Imports VELRELIA.Conversion
Imports System.Drawing.Printing
Imports VELRELIA.Forms.frmSelectMultipleDlg
Imports VELRELIA.Forms.frmEtabSearch
Imports VELRELIA.Database.[Variant]


Partial Public Class frmMain
    Inherits VELRELIA.Forms.frmWizard

#Region "Control"

    ''' <summary>
    ''' Lets the user pick hosts of the current establishment, including blocked, hidden and deleted
    ''' ones, and deletes them all inside one BEGIN/COMMIT transaction. The clean-up after the outer
    ''' If runs on every path, including a cancelled dialog or a refused confirmation, so the wizard
    ''' buttons and cursor are always restored.
    ''' </summary>
    Private Sub cmdSuppressionData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSuppressionData.Click


        '-- Bloquer l'utilisateur pour tous les aspects bd
        User_Id = -99

        '-- Sélection des hôtes
        Dim frhoteselect As New frmHoteSelect
        ' Clearing all three filters makes blocked, hidden and deleted records selectable, so any
        ' of them can be deleted.
        frhoteselect.FiltreFicheBloque = False
        frhoteselect.FiltreFicheCache = False
        frhoteselect.FiltreFicheSupprime = False
        frhoteselect.Etab_Id = oImport.Etab

        Dim dProgress As Decimal
        Dim strDate As String
        Dim vList() As String

        ' Valeur is read as a comma-separated list of host ids; an empty or blank value skips the
        ' whole deletion.
        If frhoteselect.ShowDialog() = Windows.Forms.DialogResult.OK Then

            If frhoteselect.Valeur.Trim <> "" Then
                '-- message de confirmation avant suppression
                vList = CType(frhoteselect.Valeur, String).Split(",")

                ' The confirmation text joins three resource strings around the number of selected
                ' ids, so the user sees how many hosts will go.
                strDate = rmMessage.GetString(Name & ".MsgBoxConfirmeSuppression1") & CStr(Space(1)) & vList.Length & " "
                strDate += rmMessage.GetString(Name & ".MsgBoxConfirmeSuppression2") & vbNewLine
                strDate += rmMessage.GetString(Name & ".MsgBoxConfirmeSuppression3")

                ' Button2 (No) is the default, so pressing Enter does not delete; only an explicit
                ' Yes carries on.
                If MessageBox.Show(strDate, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) <> DialogResult.No Then
                    Application.DoEvents()
                    Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Sablier)

                    ProgressBar.Position = 0

                    ' SaveDb is called before the connection is opened and the transaction begun.
                    SaveDb()
                    ' Open, BEGIN, the deletes and COMMIT run in this order; if Open or BEGIN
                    ' fails the error is shown and no host is deleted.
                    If Not BDD.Open() Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ElseIf Not BDD.ExecuteCommand("BEGIN", False) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else

                        StatusBarTexte = "Suppression des hôtes sélectionnés"
                        ' Each id is converted with CInt before DeleteHote, so every entry of the
                        ' list must be numeric.
                        For i As Integer = 0 To vList.Length - 1
                            '-- supprimer la fiche  ---
                            DeleteHote(CInt(vList(i)))
                            ' Progress goes up by an equal share per host. With 3 hosts dProgress
                            ' is 33.33, 66.67, then 100, and the bar shows 33, 67 and 100.
                            dProgress += 100 / vList.Length
                            ProgressBar.Position = CInt(dProgress)
                        Next

                        If Not BDD.ExecuteCommand("COMMIT", False) Then
                            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ElseIf Not BDD.Close() Then
                            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            ' The preview is flagged for rebuilding only after the commit and the
                            ' close both succeed, because the deleted hosts change what the
                            ' preview must show.
                            Step11.ATraiter = True
                        End If

                    End If

                End If

            End If

        End If

        ProgressBar.Position = 0
        EnabledSuivant = True
        EnabledPrecedent = True
       
        StatusBarTexte = ""
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Fleche)

    End Sub

    ''' <summary>
    ''' Opens the tariff editor modally, then reloads the tariff choices with SelectTarif so any
    ''' tariff added or changed there can be picked at once.
    ''' </summary>
    Private Sub cmdConfigTarif_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConfigTarif.Click

        Dim fTarif As New VELRELIA.TSCompta.frmTarif
        fTarif.StartPosition = FormStartPosition.CenterScreen
        fTarif.ChargeFeuille(False)
        fTarif.ShowDialog()

        SelectTarif()

    End Sub
  

    ''' <summary>
    ''' The wizard can only move on once a value has been chosen in this combo.
    ''' </summary>
    Private Sub cboRecupSolde_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboRecupSolde.ValueChanged
        EnabledSuivant = (cboRecupSolde.Value IsNot Nothing)

    End Sub

    ''' <summary>
    ''' Passes the list of hosts that were not matched, the establishment and the host type chosen
    ''' in optTypeHote to the viewer form, which shows the unmatched hosts itself.
    ''' </summary>
    Private Sub cmdAfficheHoteTs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAfficheHoteTs.Click
        Dim frmHoteTs As New frmAfficheHoteTS
        frmHoteTs.ListeHoteReconnu = ListeHoteReconnu
        frmHoteTs.Etab_Id = oImport.Etab
        frmHoteTs.Hote_Elecom = CType(optTypeHote.Value, TypeHote)
        frmHoteTs.AfficheNonReconnu()

    End Sub

    ''' <summary>
    ''' Same as the unmatched-host viewer, but passes the duplicate list and asks the form to show
    ''' duplicates.
    ''' </summary>
    Private Sub cmdAfficheHoteDoublon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAfficheHoteDoublon.Click

        Dim frmHoteTs As New frmAfficheHoteTS
        frmHoteTs.ListeHoteDoublon = ListeHoteDoublon
        frmHoteTs.Etab_Id = oImport.Etab
        frmHoteTs.Hote_Elecom = CType(optTypeHote.Value, TypeHote)
        frmHoteTs.AfficheDoublon()
    End Sub

#End Region

#Region "Etape11"

    ''' <summary>
    ''' Forces the preview step to be recomputed by setting the same flag the host deletion sets,
    ''' then running Etape11 at once.
    ''' </summary>
    Private Sub cmdActualiserPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdActualiserPreview.Click
        Step11.ATraiter = True
        Etape11()
    End Sub

    ''' <summary>
    ''' Keeps iSelection in step with the checkbox in the selection column. Ticking a row when 4
    ''' rows are selected makes 5, and unticking makes 3. A change that arrives while bFiltre is
    ''' True is not counted, and the flag is then cleared, so it covers exactly one change.
    ''' </summary>
    Private Sub grdPreview_CellChange(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdPreview.CellChange
        If e.Cell.Column.Key.ToLower = "selection" Then
            If Not bFiltre Then
                If CBool(e.Cell.Text) Then
                    iSelection += 1
                Else
                    iSelection -= 1
                End If
                AfficheSelection(iSelection, iSelectionTotal)
            End If
            bFiltre = False
        End If
      
    End Sub

    ''' <summary>
    ''' One handler serves both check editors; the sender tells Filtre which of the two was toggled.
    ''' </summary>
    Private Sub chkFicheNouvelle_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFicheReconnue.CheckedChanged, chkFicheNouvelle.CheckedChanged
        Filtre(CType(sender, Infragistics.Win.UltraWinEditors.UltraCheckEditor))
    End Sub

    ''' <summary>
    ''' Colours a row only on its first initialisation, from its EtatFiche value. 2 takes the colour
    ''' of the "recognised" checkbox and 0 the colour of the "new" checkbox, so the grid matches the
    ''' legend; any other value keeps the default colour.
    ''' </summary>
    Private Sub grdPreview_InitializeRow(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles grdPreview.InitializeRow
        If Not e.ReInitialize Then
            Select Case CType(e.Row.Cells("EtatFiche").Value, Integer)
                Case 2 ' FicheRole.Reconnue
                    e.Row.Appearance.BackColor = chkFicheReconnue.BackColor
                Case 0 ' FicheRole.NonReconnue
                    e.Row.Appearance.BackColor = chkFicheNouvelle.BackColor
            End Select

        End If
       
    End Sub

    ''' <summary>
    ''' Every cell except those in the selection column refuses activation, which keeps the preview
    ''' read-only apart from the tick boxes.
    ''' </summary>
    Private Sub grdPreview_BeforeCellActivate(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdPreview.BeforeCellActivate
        'autorise la selection que si cell  =---> selection

        If e.Cell.Column.Key.ToLower <> "selection" Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' Each of these three handlers filters the preview on one column: it passes that column's
    ''' filter, the changed cell and the key value of the cell's row to Filtre.
    ''' </summary>
    Private Sub grdSelectDivision_CellChange(ByVal sender As System.Object, ByVal e As UltraWinGrid.CellEventArgs)
        Filtre(grdPreview.Rows.ColumnFilters("Division_Divcod"), e.Cell, e.Cell.Row.Cells("Division_Divcod").Text)
    End Sub

    Private Sub grdSelectRegime_CellChange(ByVal sender As System.Object, ByVal e As UltraWinGrid.CellEventArgs)
        Filtre(grdPreview.Rows.ColumnFilters("Regime_Id"), e.Cell, e.Cell.Row.Cells("Regime_Id").Text)
    End Sub

    Private Sub grdSelectEtab_CellChange(ByVal sender As System.Object, ByVal e As UltraWinGrid.CellEventArgs)
        Filtre(grdPreview.Rows.ColumnFilters("Etab_Id"), e.Cell, e.Cell.Row.Cells("Etab_Id").Text)
    End Sub

#End Region

#Region "FinForm"
    ''' <summary>
    ''' Builds two strings side by side: sMsg lists one option per line for display, and strCmd
    ''' holds the same options on one line for the clipboard. Any new option must be appended to
    ''' both, or the shown text and the copied command will differ.
    ''' </summary>
    Private Sub cmdCreationRaccourci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCreationRaccourci.Click
        Dim sMsg As String, strCmd As String

        '' Proposer la ligne de commande IMPORT_MANUEL effectuée par l'utilisateur pour pouvoir la copier dans le presse papier
        sMsg = "Voici les différents paramètres de la ligne de commande"
        sMsg += vbNewLine & "qui équivaut à l'import que vous êtes en train de faire."
        sMsg += vbNewLine & vbNewLine

        strCmd = ""
        '' type de données
        sMsg += vbNewLine & " -i " & CType(oImport.TypeDonnees, TypeDonnees).ToString()
        strCmd += " -i " & CType(oImport.TypeDonnees, TypeDonnees).ToString()
        ''source
        sMsg += vbNewLine & " -f " & CType(oImport.TypeFile, TypeFile).ToString()
        strCmd += " -f " & CType(oImport.TypeFile, TypeFile).ToString()
        '' fichier
        sMsg += vbNewLine & " -fic " & Chr(34) & oImport.FileName & Chr(34)
        strCmd += " -fic " & Chr(34) & oImport.FileName & Chr(34)
        '' séparateur
        sMsg += vbNewLine & " -s " & IIf(oImport.Separateur = vbTab, "tab", oImport.Separateur)
        strCmd += " -s " & IIf(oImport.Separateur = vbTab, "tab", oImport.Separateur)
        '' délimiteur
        If oImport.Delimiteur <> Char.MinValue Then
            sMsg += vbNewLine & " -d " & Chr(34) & CStr(oImport.Delimiteur) & Chr(34)
            strCmd += " -d " & Chr(34) & CStr(oImport.Delimiteur) & Chr(34)
        End If
        '' établissement
        sMsg += vbNewLine & " -e " & CStr(oImport.Etab)
        strCmd += " -e " & CStr(oImport.Etab)
        '' Type Hote
        sMsg += vbNewLine & " -h " & CType(oImport.TypeHote, TypeHote).ToString()
        strCmd += " -h " & CType(oImport.TypeHote, TypeHote).ToString()

        ' Options for oppositions are added only for that data type. A value of -1 for the
        ' application or usage means none was chosen and the option is left out.
        If oImport.TypeDonnees = TypeDonnees.Opposition Then

            '' Si opposition : 
            '' application opposition
            If CType(oImport.OppositionAppli, Int32) <> -1 Then
                ' The application and usage are written as the resource string found under the
                ' numeric id, not as the id itself.
                sMsg += vbNewLine & " -a " & rmAppli.GetString(CStr(CType(oImport.OppositionAppli, Int32)))
                strCmd += " -a " & rmAppli.GetString(CStr(CType(oImport.OppositionAppli, Int32)))
            End If

            '' usage opposition
            If CType(oImport.OppositionUsage, Int32) <> -1 Then
                sMsg += vbNewLine & " -u " & rmUsage.GetString(CStr(CType(oImport.OppositionUsage, Int32)))
                strCmd += " -u " & rmUsage.GetString(CStr(CType(oImport.OppositionUsage, Int32)))
            End If

            '' heure début
            sMsg += vbNewLine & " -hd " & oImport.OppositionHeureDebut.ToString("HH:mm")
            strCmd += " -hd " & oImport.OppositionHeureDebut.ToString("HH:mm")
            '' heure fin
            sMsg += vbNewLine & " -hf " & oImport.OppositionHeureFin.ToString("HH:mm")
            strCmd += " -hf " & oImport.OppositionHeureFin.ToString("HH:mm")
            '' opposition sur tranche complète ou non
            sMsg += vbNewLine & " -tc " & IIf(oImport.OppositionTrancheComplete, "O", "N")
            strCmd += " -tc " & IIf(oImport.OppositionTrancheComplete, "O", "N")
            '' que les oppositions du jour ou non
            sMsg += vbNewLine & " -odj " & IIf(oImport.OppositionQueOppositionsDuJour, "O", "N")
            strCmd += " -odj " & IIf(oImport.OppositionQueOppositionsDuJour, "O", "N")
        End If

        ' For cash receipts the credit and debit accounts are written as the code from
        ' EquivalentLigneDeCommande_Compte rather than the table id; -1 leaves the option out.
        If oImport.TypeDonnees = TypeDonnees.Encaiss Then

            '' Si Encaissement : 
            '' Spécifier le compte credit via 3 lettres et non l'ID de la table COMPTE 
            If CType(oImport.EncaissCredit, Int32) <> -1 Then
                Dim strCpteCdt As String = EquivalentLigneDeCommande_Compte(CType(oImport.EncaissCredit, Int32))
                sMsg += vbNewLine & " -cc " & strCpteCdt
                strCmd += " -cc " & strCpteCdt
            End If

            '' Spécifier le compte debit via 3 lettres et non l'ID de la table COMPTE 
            If CType(oImport.EncaissDebit, Int32) <> -1 Then
                Dim strCpteDbt As String = EquivalentLigneDeCommande_Compte(CType(oImport.EncaissDebit, Int32))
                sMsg += vbNewLine & " -cd " & strCpteDbt
                strCmd += " -cd " & strCpteDbt
            End If

        End If

        ' The identification field name is matched without regard to case against three
        ' ChampsDispo names. A name matching none of them still writes -id, but with an empty
        ' value.
        If oImport.ChampIdentification <> "" Then
            '' identifiant
            Dim strTamp As String = ""
            Select Case oImport.ChampIdentification.ToLower
                Case CType(ChampsDispo.HoteInfos_Identifiant, ChampsDispo).ToString.ToLower
                    strTamp = "IDENTIFIANT"
                Case CType(ChampsDispo.HoteInfos_Elenoet, ChampsDispo).ToString.ToLower
                    strTamp = "IDSCONET"
                Case CType(ChampsDispo.HoteInfos_Ine, ChampsDispo).ToString.ToLower
                    strTamp = "INE"
            End Select
            sMsg += vbNewLine & " -id " & strTamp
            strCmd += " -id " & strTamp
        End If

        '' Nom du fichier
        sMsg += vbNewLine & " -c " & Chr(34) & oImport.FichierChamps & Chr(34)
        strCmd += " -c " & Chr(34) & oImport.FichierChamps & Chr(34)


        sMsg += vbNewLine & vbNewLine & "Voulez-vous copier cette ligne de commande dans le presse-papier" & vbNewLine & "afin de vous en servir pour créer un raccourci pour automatiser cet import ?"
        ' The command is copied to the clipboard only when the user answers Yes; otherwise nothing
        ' changes.
        If MessageBox.Show(sMsg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
            My.Computer.Clipboard.SetText(strCmd)
        End If

    End Sub
    ''' <summary>
    ''' Final step of the wizard. Only a Yes to the summary goes on; No and Cancel leave the wizard
    ''' open. Once past the checks it always ends by showing the report and exiting the application,
    ''' whatever the outcome.
    ''' </summary>
    Private Sub cmdTermine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTermine.Click

        Dim drImportFinal As DataRow, bValid As Boolean
        Dim Row As UltraGridRow = Nothing
        Dim i As Int32, cln As DataColumn
        Dim iPeriodeBlocage As Integer

        If MessageBox.Show(GetMsgRecapFinal(), Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question) <> DialogResult.Yes Then
            Exit Sub
        End If

        '' construction de la Data table continuant les infos pour le traitement final 
        '' -- clone de la table source
        '' -- ajout des valeurs sélectionnées ( selection)
        oImport._dtImportFinal = CType(grdPreview.DataSource, DataTable).Clone()
        oImport._dtImportFinal.TableName = "Import"
        For i = 0 To grdPreview.Rows.VisibleRowCount - 1
            Row = grdPreview.Rows.GetRowAtVisibleIndex(i)
            drImportFinal = oImport._dtImportFinal.NewRow()
            For Each cln In oImport._dtImportFinal.Columns
                ' Values are copied column by column by name, so every column of the source table
                ' must also exist as a grid column.
                drImportFinal(cln.ColumnName) = Row.Cells(cln.ColumnName).Value
            Next
            oImport._dtImportFinal.Rows.Add(drImportFinal)
        Next

        ' Vérifie si vous avez les droits (accès complet) sur la fiche visiteur
        If Autorisation.TypeAcces(Droit.Fiche, False) <> TypeAcces.CompletEcriture Then
            MessageBox.Show(rmMessageGlobal.GetString("Droit.MsgBoxAcces"), Application.ProductName, MessageBoxButtons.OK)
            Exit Sub
        End If

        ' The outgoing-division check is done only when there are unmatched records and the mode
        ' is not Insert alone. For each ticked division that still exists in the establishment the
        ' user is asked. Yes keeps it and stops checking the remaining rows; No unticks that row
        ' and the loop goes on.
        If cptFiche.NonReconnue <> 0 AndAlso optRecupMaj.Value <> "Insert" Then
            ' --  On vérifie si une heconnue sort la ou elle entre -> avertissement fortement conseille
            For Each DivisionRow As UltraGridRow In grdDivisionSortante.Rows
                If CType(DivisionRow.Cells("Selection").Value, Boolean) = True Then
                    If DivisionExist(oImport.Etab, DivisionRow.Cells("Division").Text) Then
                        If MessageBox.Show(rmMessage.GetString(Name & ".DivisionSortanteExistante"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            Exit For
                        End If
                        DivisionRow.Cells("Selection").Value = False
                    End If
                End If
            Next
        End If

        ' bValid starts True, so a data type with no validation step below goes straight to the
        ' import.
        bValid = True

        ' Saving is optional; the status text is set only when fMain exists, but the log entry is
        ' always written.
        If bSauve Then
            ' Sauvegarde de la table Import dans la base
            If fMain IsNot Nothing Then fMain.StatusBarTexte = "Sauvegarde de la base en cours ..."
            LogErreur("Sauvegarde de la base en cours ...")
            SaveDb()
            If fMain IsNot Nothing Then fMain.StatusBarTexte = ""
        End If

        Rapport.Clear()

        ' Validation depends on the data type. For the three period-based types a receivable lock
        ' comes first; -1 from GererBlocageCreances means the lock failed, and validation is then
        ' skipped.
        If oImport.TypeDonnees = TypeDonnees.Fiche Then bValid = IsSaisieFicheValide()
        iPeriodeBlocage = -1
        ' The period is taken from the combo of this data type; the closed-period check runs after
        ' validation so a period closed meanwhile still blocks the import.
        If oImport.TypeDonnees = TypeDonnees.Bourse Then
            ' On bloque les créances de la periode concernée
            iPeriodeBlocage = ELRETRA.GererBlocageCreances(CType(cboImportBoursePeriode.Value, Integer), oImport.Etab, "Importation des bourses depuis Sconet/Siècle", True)
            If iPeriodeBlocage = -1 Then
                LogErreur("Erreur lors du verrouillage des créances (Importation des bourses depuis Sconet/Siècle)", True)
                bValid = False
            Else
                bValid = IsSaisieBourseValide()
            End If
            If bValid Then
                ' Verifie si une periode ELRETRA de la periode ne vient pas d'être cloturée
                If ELRETRA.IsPeriodeCloturee(oImport.Etab, CType(cboImportBoursePeriode.Value, Integer)) Then
                    LogErreur(rmMessage.GetString(Name & ".MsgBoxPeriodeElretraCloturee"), True)
                    bValid = False
                End If
            End If
        ElseIf oImport.TypeDonnees = TypeDonnees.AideELRETRA Then
            ' On bloque les créances de la periode concernée
            iPeriodeBlocage = ELRETRA.GererBlocageCreances(CType(cboImportAideELRETRAPeriode.Value, Integer), oImport.Etab, "Importation d'une aide dans les ELRETRA", True)
            If iPeriodeBlocage = -1 Then
                LogErreur("Erreur lors du verrouillage des créances (Importation d'une aide dans les ELRETRA)", True)
                bValid = False
            Else
                bValid = IsSaisieAideELRETRAValide()
            End If
            If bValid Then
                ' Verifie si une periode ELRETRA de la periode ne vient pas d'être cloturée
                If ELRETRA.IsPeriodeCloturee(oImport.Etab, CType(cboImportAideELRETRAPeriode.Value, Integer)) Then
                    LogErreur(rmMessage.GetString(Name & ".MsgBoxPeriodeElretraCloturee"), True)
                    bValid = False
                End If
            End If
        ElseIf oImport.TypeDonnees = TypeDonnees.RevenuELRETRA Then
            ' On bloque les créances de la periode concernée
            iPeriodeBlocage = ELRETRA.GererBlocageCreances(CType(cboImportRevenuELRETRAPeriode.Value, Integer), oImport.Etab, "Importation des infos de foyer dans les ELRETRA", True)
            If iPeriodeBlocage = -1 Then
                LogErreur("Erreur lors du verrouillage des créances (Importation des infos de foyer dans les ELRETRA)", True)
                bValid = False
            Else
                bValid = IsSaisieRevenuELRETRAValide()
            End If
            If bValid Then
                ' Verifie si une periode ELRETRA de la periode ne vient pas d'être cloturée
                If ELRETRA.IsPeriodeCloturee(oImport.Etab, CType(cboImportRevenuELRETRAPeriode.Value, Integer)) Then
                    LogErreur(rmMessage.GetString(Name & ".MsgBoxPeriodeElretraCloturee"), True)
                    bValid = False
                End If
            End If
        End If

        ' These types set bValid on their own and never go through a ELRETRA lock, so assigning bValid
        ' here does not discard a lock result.
        If oImport.TypeDonnees = TypeDonnees.Opposition Then bValid = IsSaisieOppositionValide()
        If oImport.TypeDonnees = TypeDonnees.Encaiss Then bValid = IsSaisieEncaissValide()
        If oImport.TypeDonnees = TypeDonnees.Revenu Then bValid = IsSaisieRevenuValide()

        ' The report is cleared again so that, after a successful validation, it holds only the
        ' messages of the import itself.
        If bValid Then
            Rapport.Clear()
            bValid = modFunctions.Import()
        End If
        ' The lock is released whether validation or the import succeeded or failed, so a ELRETRA
        ' period locked above is not left locked after a rejected import. A failed unlock turns
        ' the whole result into a failure.
        If oImport.TypeDonnees = TypeDonnees.Bourse _
            OrElse oImport.TypeDonnees = TypeDonnees.AideELRETRA _
            OrElse oImport.TypeDonnees = TypeDonnees.RevenuELRETRA Then
            ' Libérer le blocage de la periode ELRETRA
            If Not ELRETRA.DebloquerCreance(iPeriodeBlocage, True) Then
                LogErreur("Erreur lors du déverrouillage des créances", True)
                bValid = False
            End If
        End If

        '' Synchronisation online
        If bValid Then SynchroOnLine()

        ProgressBar.Position = 0

        ' The report reflects the final bValid, so a failed unlock also shows as a failed import.
        AfficherRapportImport(bValid)

        Application.Exit()

    End Sub
#End Region

    ''' <summary>
    ''' Fills the OMT/LVS fields from the first row of the configuration table. If the query fails
    ''' the error is shown and the fields keep their values. If the table is empty the fields are
    ''' cleared and the application code falls back to a fixed default.
    ''' </summary>
    Private Sub ChargerConfigOmtLvs()
        Dim outDS As New DataSet

        '' ========================================
        ''   RECUPERER LA CONFIGURATION OMT/LVS
        '' ========================================
        If Not BDD.ExecuteSelect("SELECT * FROM ZZZ_ConfigOmtLvs", "ConfigOmtLvs", outDS) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If outDS.Tables(0).Rows.Count > 0 Then
            txtOmtLvsLogin.Text = CType(outDS.Tables(0).Rows(0).Item("ConfigOmtLvs_Login"), String)
            txtOmtLvsPwd.Text = CType(outDS.Tables(0).Rows(0).Item("ConfigOmtLvs_Pwd"), String)
            txtOmtLvsUrlEtab.Text = CType(outDS.Tables(0).Rows(0).Item("ConfigOmtLvs_Url"), String)
            txtOmtLvsCodeApplication.Text = CType(outDS.Tables(0).Rows(0).Item("ConfigOmtLvs_CodeApplication"), String)
        Else
            txtOmtLvsLogin.Text = ""
            txtOmtLvsPwd.Text = ""
            txtOmtLvsUrlEtab.Text = ""
            txtOmtLvsCodeApplication.Text = "LORBEVO"
        End If
    End Sub
    ''' <summary>
    ''' Sets which counters and checkboxes the preview shows for the current mode and data type,
    ''' then zeroes the record counters before refreshing them. The counters must be reset before
    ''' ActualiserCompteurPreview, which shows them.
    ''' </summary>
    Private Sub InitCompteur()

        ' Choix des boites à cocher en fonction du mode insert / update / insert-update
        If optRecupMaj.Value = "Insert" Then
            lblNbFicheNouvelle.Visible = True
            lblNbFicheReconnue.Visible = False
            chkFicheNouvelle.Visible = True
            chkFicheReconnue.Visible = False
        ElseIf optRecupMaj.Value = "Update" Then
            lblNbFicheNouvelle.Visible = False
            lblNbFicheReconnue.Visible = True
            chkFicheNouvelle.Visible = False
            chkFicheReconnue.Visible = True
        Else
            lblNbFicheNouvelle.Visible = True
            lblNbFicheReconnue.Visible = True
            chkFicheNouvelle.Visible = True
            chkFicheReconnue.Visible = True
        End If

        Select Case oImport.TypeDonnees
            ' Only record imports show the unmatched-host label, the existing-record count and the
            ' host-list button; every other type listed hides them. A type not listed here keeps
            ' its current visibility and text.
            Case TypeDonnees.Fiche
                lblFicheNonReconnue.Visible = True
                lblNbFicheExistante.Visible = True
                cmdAfficheHoteTs.Visible = True

                chkFicheReconnue.Text = "           Fiches reconnues : présentes dans la source et présentes dans LorbeVo                     (fiches à mettre à jour)"

            Case TypeDonnees.Bourse
                lblFicheNonReconnue.Visible = False
                lblNbFicheExistante.Visible = False
                cmdAfficheHoteTs.Visible = False

                chkFicheReconnue.Text = "           Fiches reconnues : présentes dans la source et présentes dans LorbeVo                     (fiches à mettre à jour)"

            Case TypeDonnees.Opposition
                lblFicheNonReconnue.Visible = False
                lblNbFicheExistante.Visible = False
                cmdAfficheHoteTs.Visible = False

                ' Oppositions and cash receipts get their own wording for the recognised-records
                ' checkbox; the other types share one text.
                chkFicheReconnue.Text = "           Oppositions sur des fiches reconnues : présentes dans la source et dans LorbeVo        (fiches à mettre à jour)"

            Case TypeDonnees.Encaiss
                lblFicheNonReconnue.Visible = False
                lblNbFicheExistante.Visible = False
                cmdAfficheHoteTs.Visible = False

                chkFicheReconnue.Text = "           Encaissements sur des fiches reconnues : présentes dans la source et dans LorbeVo   (fiches à mettre à jour)"
            Case TypeDonnees.AideELRETRA
                lblFicheNonReconnue.Visible = False
                lblNbFicheExistante.Visible = False
                cmdAfficheHoteTs.Visible = False

                chkFicheReconnue.Text = "           Fiches reconnues : présentes dans la source et présentes dans LorbeVo                     (fiches à mettre à jour)"
            Case TypeDonnees.Revenu
                lblFicheNonReconnue.Visible = False
                lblNbFicheExistante.Visible = False
                cmdAfficheHoteTs.Visible = False

                chkFicheReconnue.Text = "           Fiches reconnues : présentes dans la source et présentes dans LorbeVo                     (fiches à mettre à jour)"
            Case TypeDonnees.RevenuELRETRA
                lblFicheNonReconnue.Visible = False
                lblNbFicheExistante.Visible = False
                cmdAfficheHoteTs.Visible = False

                chkFicheReconnue.Text = "           Fiches reconnues : présentes dans la source et présentes dans LorbeVo                     (fiches à mettre à jour)"

        End Select

        cptFiche.NonReconnue = 0
        cptFiche.Insert = 0
        cptFiche.Update = 0
        cptFiche.Doublon = 0

        ActualiserCompteurPreview()

    End Sub
End Class
