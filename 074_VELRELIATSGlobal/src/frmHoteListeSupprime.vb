' Lists the host records flagged as deleted (Hote_Supprime = True) in a grid and lets the user
' restore or print a selection of them. Loading the form clicks cmdVisualiser, which runs
' SelectListeHoteSupprime to query the records and fill grdHote, and selection changes in the grid
' then enable cmdRestaurer. Restoring clears the deleted flag for all selected Hote_Id values
' inside one transaction. It then walks the selected rows to resolve clashes of Sconet id, I.N.E.
' and second card with active records, and resets the division of non-Stagiaire rows. A refusal or
' an error leads to the label FinRestauration, which rolls back any transaction still open.
' Printing copies the grid table to an XML file that the Crystal report form reads.
Imports System.Resources
Imports VELRELIA.Ressources
Imports VELRELIA.[Global]

Public Class frmHoteListeSupprime
    Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' Resource managers read from the assembly holding VELRELIA.Ressources.Ressources: rmLibelle
    ''' supplies grid captions to grdHote.Charger, rmMessage supplies message and event texts keyed
    ''' by form name, and rmMode supplies the label of each TypeHote value used in the list query.
    ''' </summary>
    Private rmLibelle As New ResourceManager("VELRELIA.Ressources.Libelle_TSGlobal", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmMessage As New ResourceManager("VELRELIA.Ressources.Message_TSGlobal", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmMode As New ResourceManager("VELRELIA.Ressources.Mode", GetType(VELRELIA.Ressources.Ressources).Assembly)

    Private Sub frmHoteListeSupprime_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Button access follows the Droit.Stagiaire right, the same right grdHote_SelectChange
        ' checks before enabling restore.
        cmdRestaurer.AccesBoutons(Droit.Stagiaire)
        ' Raises cmdVisualiser_Click, so the deleted records are listed as soon as the form opens.
        cmdVisualiser.PerformClick()
    End Sub

    Private Sub cmdImprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        ' Impression is started through StartTraitement with the main form's progress bar;
        ' Impression and EditionFicheSupprime test TraitementAnnule to stop early.
        StartTraitement(AddressOf Impression, fMain.ProgressBar)
    End Sub

    ''' <summary>
    ''' Restores the selected records in one transaction: a single UPDATE first clears Hote_Supprime
    ''' for all selected ids, then each ticked row is checked for identifier clashes with active
    ''' records and, unless it is a Stagiaire, moved to its establishment's "Inconnue" division. A
    ''' failure or a refusal leads to FinRestauration, where an open transaction is rolled back.
    ''' </summary>
    Private Sub cmdRestaurer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRestaurer.Click
        Dim texte, txtDoublon As String
        Dim tabHoteId() As String
        Dim rowLig As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim GCDoublon As DataSet
        Dim i As Integer = 0

        ' grdHote.Valeur holds the selected Hote_Id values as a comma-separated list (it is split
        ' on commas after the commit); an empty value means nothing is selected, and the handler
        ' does nothing.
        If grdHote.Valeur <> "" Then
            'Demander confirmation pour la restauration
            If MessageBox.Show(rmMessage.GetString(Me.Name & ".RestaurationEleveDivisionInconnue"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
                ' The hourglass set here is reset at FinRestauration, which every path through the
                ' confirmed branch reaches.
                Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)
                'Ouverture de la base de données et exécute un BeginTransaction
                If Not BDD.Open() Then
                    ' When Open or BeginTransaction fails, the message is shown and control falls
                    ' through to FinRestauration, which rolls back only if the connection reports
                    ' itself open.
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ElseIf Not BDD.BeginTransaction(False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    texte = "UPDATE TSF_Hote "
                    texte &= "SET "
                    texte &= vbTab & "Hote_Supprime = False "
                    ' The id list is inserted as is, e.g. Valeur "12,15" gives WHERE Hote_Id IN
                    ' (12,15); this one statement restores every selected record before any
                    ' per-row check runs.
                    texte &= "WHERE Hote_Id IN (" & grdHote.Valeur & ") "

                    'Restauration des fiches
                    If Not BDD.ExecuteUpdate(texte, False) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        'Réinitialisation de l'Id. Siècle, de l'Id. Sconet, de la 2nde Carte si ces informations sont déjà utilisées par une fiche existante
                        For Each rowLig In grdHote.Rows
                            ' Only rows ticked in B_SELECT are processed; the loop reads cells
                            ' (Etab_Id, HoteInfos_Id, Elenoet, INE, Carte2, Hote_Elecom) that
                            ' ModifGridHote hides but keeps in the grid.
                            If CBool(rowLig.Cells.Item("B_SELECT").Value) Then
                                ' A fresh DataSet per row, and each check fills its own named
                                ' table (DoublonIdSconet, DoublonINE, DoublonCarte2), so the three
                                ' results never mix.
                                GCDoublon = New DataSet

                                'Vérifier si l'Id. Sconet est déjà utilisé par un fiche active
                                If Not IsDBNull(rowLig.Cells.Item("HoteInfos_Elenoet").Value) Then
                                    ' Counts active records of the same establishment, other than
                                    ' this one, that have the same Sconet id, and concatenates
                                    ' their names for the warning. The restore UPDATE has already
                                    ' run in this transaction, so other records selected in the
                                    ' same batch can be counted here too.
                                    texte = "  SELECT COUNT(TSF_Hote.Hote_Id) AS NbDoublons, GROUP_CONCAT(Hote_Elenom || ' ' || Hote_Elepre) as NomDoublon "
                                    texte &= " FROM TSF_Hote "
                                    texte &= " INNER JOIN TSF_HoteInfos ON TSF_HoteInfos.HoteInfos_Id = TSF_Hote.HoteInfos_Id "
                                    texte &= " WHERE Hote_Id <> " & rowLig.Cells.Item("Hote_Id").Value
                                    texte &= "   AND Etab_Id = " & rowLig.Cells.Item("Etab_Id").Value
                                    texte &= "   AND Hote_Supprime = False "
                                    texte &= "   AND HoteInfos_Elenoet IS NOT Null "
                                    texte &= "   AND HoteInfos_Elenoet <> '' "
                                    ' Empty, '0' and '00000' are placeholder values and never
                                    ' count as a clash; '00000' is also the value written below
                                    ' when the user accepts, so a cleared record stops matching.
                                    texte &= "   AND HoteInfos_Elenoet <> '00000' "
                                    texte &= "   AND HoteInfos_Elenoet <> '0' "
                                    ' The stored value is compared left-padded with zeros to five
                                    ' characters, e.g. cell text "123" is searched as '00123'.
                                    texte &= "   AND HoteInfos_Elenoet = " & Conversion.Convert.ToTxtBDD(rowLig.Cells.Item("HoteInfos_Elenoet").Text.PadLeft(5, "0"c))

                                    If Not BDD.ExecuteSelect(texte, "DoublonIdSconet", GCDoublon) Then
                                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        GoTo FinRestauration
                                    End If
                                    ' COUNT without GROUP BY returns one row, so the decision
                                    ' rests on NbDoublons: zero means no clash, and the row goes
                                    ' on to the next check.
                                    If GCDoublon.Tables("DoublonIdSconet").Rows.Count > 0 Then
                                        If GCDoublon.Tables("DoublonIdSconet").Rows(0).Item("NbDoublons") > 0 Then
                                            txtDoublon = "La fiche à restaurer de """ & rowLig.Cells.Item("Hote_Elenom").Text & " " & rowLig.Cells.Item("Hote_Elepre").Text & """"
                                            txtDoublon &= vbNewLine & "a pour Id. Sconet/Siècle '" & rowLig.Cells.Item("HoteInfos_Elenoet").Text & "' or cet Id. Sconet est déjà utilisé par " & GCDoublon.Tables("DoublonIdSconet").Rows(0).Item("NbDoublons") & " autres"
                                            txtDoublon &= vbNewLine & "(" & GCDoublon.Tables("DoublonIdSconet").Rows(0).Item("NomDoublon") & ")"
                                            txtDoublon &= vbNewLine & vbNewLine & "Sa fiche va être restaurée mais en lui retirant son Id. Sconet/Siècle (il sera remis à '00000')."

                                            ''Vider le champ HoteInfos_Elenoet de la fiche à restaurer si la fiche avec le même HoteInfos_Elenoet n'est pas vidée de son HoteInfos_Elenoet
                                            If MessageBox.Show(txtDoublon, Application.ProductName, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.OK Then
                                                ' On OK the record stays restored but its Sconet id
                                                ' becomes '00000'. Cancel jumps to FinRestauration
                                                ' and so abandons the whole batch, including rows
                                                ' already handled.
                                                texte = "UPDATE TSF_HoteInfos "
                                                texte &= "SET "
                                                texte &= vbTab & "HoteInfos_Elenoet = '00000' "
                                                texte &= " WHERE HoteInfos_Id = " & rowLig.Cells.Item("HoteInfos_Id").Value
                                                If Not BDD.ExecuteUpdate(texte, False) Then
                                                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                                    GoTo FinRestauration
                                                End If
                                            Else
                                                GoTo FinRestauration
                                            End If
                                        End If
                                    End If
                                End If

                                'Vérifier si l' I.N.E. est déjà utilisé par un fiche active
                                If Not IsDBNull(rowLig.Cells.Item("HoteInfos_INE").Value) Then
                                    ' Same clash check as for the Sconet id, applied to the I.N.E.
                                    ' within the establishment; the placeholders here are '', '0'
                                    ' and eleven zeros.
                                    texte = "  SELECT COUNT(TSF_Hote.Hote_Id) AS NbDoublons, GROUP_CONCAT(Hote_Elenom || ' ' || Hote_Elepre) as NomDoublon "
                                    texte &= " FROM TSF_Hote "
                                    texte &= " INNER JOIN TSF_HoteInfos ON TSF_HoteInfos.HoteInfos_Id = TSF_Hote.HoteInfos_Id "
                                    texte &= " WHERE Hote_Id <> " & rowLig.Cells.Item("Hote_Id").Value
                                    texte &= "   AND Etab_Id = " & rowLig.Cells.Item("Etab_Id").Value
                                    texte &= "   AND Hote_Supprime = False "
                                    texte &= "   AND HoteInfos_INE IS NOT Null "
                                    texte &= "   AND HoteInfos_INE <> '' "
                                    texte &= "   AND HoteInfos_INE <> '00000000000' "
                                    texte &= "   AND HoteInfos_INE <> '0' "
                                    ' The I.N.E. is padded to eleven characters, e.g. "1234" is
                                    ' searched as '00000001234'.
                                    texte &= "   AND HoteInfos_INE = " & Conversion.Convert.ToTxtBDD(rowLig.Cells.Item("HoteInfos_INE").Text.PadLeft(11, "0"c))

                                    If Not BDD.ExecuteSelect(texte, "DoublonINE", GCDoublon) Then
                                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        GoTo FinRestauration
                                    End If
                                    If GCDoublon.Tables("DoublonINE").Rows.Count > 0 Then
                                        If GCDoublon.Tables("DoublonINE").Rows(0).Item("NbDoublons") > 0 Then
                                            txtDoublon = "La fiche à restaurer de """ & rowLig.Cells.Item("Hote_Elenom").Text & " " & rowLig.Cells.Item("Hote_Elepre").Text & """"
                                            txtDoublon &= vbNewLine & "a pour I.N.E. '" & rowLig.Cells.Item("HoteInfos_INE").Text & "' or cet I.N.E. est déjà utilisé par " & GCDoublon.Tables("DoublonINE").Rows(0).Item("NbDoublons") & " autres"
                                            txtDoublon &= vbNewLine & "(" & GCDoublon.Tables("DoublonINE").Rows(0).Item("NomDoublon") & ")"
                                            txtDoublon &= vbNewLine & vbNewLine & "Sa fiche va être restaurée mais en lui retirant son I.N.E.."

                                            ''Vider le champ HoteInfos_INE de la fiche à restaurer si la fiche avec le même HoteInfos_INE n'est pas vidée de son HoteInfos_INE
                                            If MessageBox.Show(txtDoublon, Application.ProductName, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.OK Then
                                                texte = "UPDATE TSF_HoteInfos "
                                                texte &= "SET "
                                                ' Unlike the Sconet id, a clashing I.N.E. is cleared
                                                ' to an empty string, which the check's exclusions
                                                ' also ignore.
                                                texte &= vbTab & "HoteInfos_INE = '' "
                                                texte &= " WHERE HoteInfos_Id = " & rowLig.Cells.Item("HoteInfos_Id").Value
                                                If Not BDD.ExecuteUpdate(texte, False) Then
                                                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                                    GoTo FinRestauration
                                                End If
                                            Else
                                                GoTo FinRestauration
                                            End If
                                        End If
                                    End If
                                End If

                                'Vérifier si la 2nde Carte est déjà utilisée par un fiche active
                                If Not IsDBNull(rowLig.Cells.Item("Hote_Carte2").Value) Then
                                    ' The second-card check has no Etab_Id condition, so an active
                                    ' record in any establishment counts as a clash; the value is
                                    ' compared as shown in the cell, without padding.
                                    texte = "  SELECT COUNT(TSF_Hote.Hote_Id) AS NbDoublons, GROUP_CONCAT(Hote_Elenom || ' ' || Hote_Elepre) as NomDoublon "
                                    texte &= " FROM TSF_Hote "
                                    texte &= " INNER JOIN TSF_HoteInfos ON TSF_HoteInfos.HoteInfos_Id = TSF_Hote.HoteInfos_Id "
                                    texte &= " WHERE Hote_Id <> " & rowLig.Cells.Item("Hote_Id").Value
                                    texte &= "   AND Hote_Supprime = False "
                                    texte &= "   AND Hote_Carte2 IS NOT Null "
                                    texte &= "   AND Hote_Carte2 <> '' "
                                    texte &= "   AND Hote_Carte2 <> '0' "
                                    texte &= "   AND Hote_Carte2 = " & Conversion.Convert.ToTxtBDD(rowLig.Cells.Item("Hote_Carte2").Text)

                                    If Not BDD.ExecuteSelect(texte, "DoublonCarte2", GCDoublon) Then
                                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        GoTo FinRestauration
                                    End If
                                    If GCDoublon.Tables("DoublonCarte2").Rows.Count > 0 Then
                                        If GCDoublon.Tables("DoublonCarte2").Rows(0).Item("NbDoublons") > 0 Then
                                            txtDoublon = "La fiche à restaurer de """ & rowLig.Cells.Item("Hote_Elenom").Text & " " & rowLig.Cells.Item("Hote_Elepre").Text & """"
                                            txtDoublon &= vbNewLine & "a pour 2nde Carte '" & rowLig.Cells.Item("Hote_Carte2").Text & "' or cette 2nde Carte est déjà utilisée par " & GCDoublon.Tables("DoublonCarte2").Rows(0).Item("NbDoublons") & " autres"
                                            txtDoublon &= vbNewLine & "(" & GCDoublon.Tables("DoublonCarte2").Rows(0).Item("NomDoublon") & ")"
                                            txtDoublon &= vbNewLine & vbNewLine & "Sa fiche va être restaurée mais en lui retirant sa 2nde Carte."

                                            ''Vider le champ Hote_Carte2 de la fiche à restaurer si la fiche avec le même Hote_Carte2 n'est pas vidée de son Hote_Carte2
                                            If MessageBox.Show(txtDoublon, Application.ProductName, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.OK Then
                                                texte = "UPDATE TSF_Hote "
                                                texte &= "SET "
                                                texte &= vbTab & "Hote_Carte2 = '' "
                                                ' The second card sits on TSF_Hote itself, so it is
                                                ' cleared by Hote_Id rather than HoteInfos_Id.
                                                texte &= " WHERE Hote_Id = " & rowLig.Cells.Item("Hote_Id").Value
                                                If Not BDD.ExecuteUpdate(texte, False) Then
                                                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                                    GoTo FinRestauration
                                                End If
                                            Else
                                                GoTo FinRestauration
                                            End If
                                        End If
                                    End If
                                End If

                                'Réinitialiser la division si elle est inconnue pour les élèves (pas dans le cas des stagiaires)
                                If rowLig.Cells.Item("Hote_Elecom").Value <> TypeHote.Stagiaire Then
                                    ' Runs for each ticked row whose Hote_Elecom differs from
                                    ' TypeHote.Stagiaire: the record is moved to the division that
                                    ' Data.GetDivisionId returns for the name "Inconnue" in the
                                    ' record's own establishment.
                                    texte = "  UPDATE TSF_Hote "
                                    texte &= " SET "
                                    texte &= vbTab & "Division_Id = " & [Global].Data.GetDivisionId("Inconnue", rowLig.Cells.Item("Etab_Id").Value, False)
                                    texte &= " WHERE Hote_Id = " & rowLig.Cells.Item("Hote_Id").Value

                                    If Not BDD.ExecuteUpdate(texte, False) Then
                                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        GoTo FinRestauration
                                    End If
                                End If
                            End If
                        Next

                        'Commit de la restauration des fiches
                        If Not BDD.CommitTransaction(False) Then
                            ' A failed commit also ends at FinRestauration with the connection
                            ' open, so a rollback is attempted there.
                            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ElseIf Not BDD.Close() Then
                            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            'Événements
                            tabHoteId = grdHote.Valeur.Split(","c)
                            ' One restore event is logged per id in grdHote.Valeur, and only after
                            ' the commit and the close succeed; the list is then reloaded so that
                            ' restored records disappear from it.
                            For i = 0 To tabHoteId.Length - 1
                                Evenement.SetEvenFiche(CLng(tabHoteId(i)), Acte.RestaurationFiche, rmMessage.GetString("even_restauration_fiche_supprime"))
                            Next i

                            'Visu de la liste des fiches supprimées
                            SelectListeHoteSupprime()
                        End If
                    End If
                End If
' Reached after the success path and from every GoTo; if the connection is still open, the
' transaction is rolled back and the connection closed, dropping the flag change and any
' identifier clearing made so far.
FinRestauration:
                Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
                If BDD.IsOpen Then
                    If Not BDD.RollbackTransaction(False) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    Else
                        If Not BDD.Close() Then
                            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub cmdVisualiser_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdVisualiser.Click
        ' SelectListeHoteSupprime also hides this button after a successful load.
        SelectListeHoteSupprime()
    End Sub

    Private Sub frmHoteListeSupprime_Ferme() Handles MyBase.Ferme
        Close()
    End Sub

    Private Sub chkVisuSelectionSeule_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkVisuSelectionSeule.CheckedChanged
        ' Lets the grid show either only the ticked rows or all rows.
        grdHote.ShowSelect(chkVisuSelectionSeule.Checked)
    End Sub

    ''' <summary>
    ''' Restore is enabled only when at least one row is selected and access for Droit.Stagiaire is
    ''' Total; SelectListeHoteSupprime disables it again after each reload.
    ''' </summary>
    Private Sub grdHote_SelectChange() Handles grdHote.SelectChange
        ' Gestion du bouton Restaurer
        cmdRestaurer.Enabled = grdHote.NbSelect > 0 AndAlso Autorisation.TypeAcces(Droit.Stagiaire) = TypeAcces.Total
    End Sub

    ''' <summary>
    ''' Builds the query for deleted records, runs it once to catch errors, then loads the grid from
    ''' the same SQL text and sets the buttons.
    ''' </summary>
    Private Sub SelectListeHoteSupprime()
        Dim texte As String
        Dim GCDoublon As DataSet

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        texte = "SELECT TSF_Hote.Hote_Id, TSF_Hote.HoteInfos_Id, TSF_Hote.Etab_Id, Hote_EleNom, Hote_ElePre, Hote_Carte, Hote_Elecom, HoteInfos_INE, HoteInfos_Elenoet, Hote_Carte2, "

        ' Turns the numeric Hote_Mode into its label from rmMode, keyed by the TypeHote value as
        ' text. The labels are quoted directly into the SQL, and a mode outside the three cases
        ' gives NULL because there is no ELSE.
        texte &= "CASE TSF_Hote.Hote_Mode "
        texte &= vbTab & "WHEN " & TypeHote.Eleves & " THEN '" & rmMode.GetObject(CStr(TypeHote.Eleves)) & "' "
        texte &= vbTab & "WHEN " & TypeHote.Stagiaire & " THEN '" & rmMode.GetObject(CStr(TypeHote.Stagiaire)) & "' "
        texte &= vbTab & "WHEN " & TypeHote.Commercial & " THEN '" & rmMode.GetObject(CStr(TypeHote.Commercial)) & "' "
        texte &= "END AS Hote_Mode, "

        texte &= " TSF_Division.Division_Divcod, TSF_Regime.Regime_Lib, "
        ' Correlated subquery for the user of this record's last AuthentificationSortieDefinitive
        ' event. It keeps this record's events whose timestamp is among the per-record latest
        ' timestamps of that act and takes one row with LIMIT 1; a record without such an event
        ' gets NULL.
        texte &= vbTab & vbTab & "(SELECT EventFiche_User "
        texte &= vbTab & vbTab & vbTab & "FROM TSF_EventFiche "
        texte &= vbTab & vbTab & vbTab & "WHERE TSF_EventFiche.EventFiche_Acte = " & Acte.AuthentificationSortieDefinitive & " "
        texte &= vbTab & vbTab & vbTab & vbTab & "AND TSF_EventFiche.Hote_Id = TSF_Hote.Hote_Id "
        texte &= vbTab & vbTab & vbTab & vbTab & "AND TSF_EventFiche.EventFiche_Date_Heure IN ("
        texte &= vbTab & vbTab & vbTab & vbTab & vbTab & "SELECT MAX(EF.EventFiche_Date_Heure) "
        texte &= vbTab & vbTab & vbTab & vbTab & vbTab & "FROM TSF_EventFiche AS EF "
        texte &= vbTab & vbTab & vbTab & vbTab & vbTab & "WHERE EF.EventFiche_Acte = " & Acte.AuthentificationSortieDefinitive & " "
        texte &= vbTab & vbTab & vbTab & vbTab & vbTab & "GROUP BY EF.Hote_Id) LIMIT 1) AS EventFiche_User "
        texte &= "FROM TSF_Hote "
        texte &= vbTab & "INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
        texte &= vbTab & "INNER JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        ' The LEFT JOIN keeps records with no division, whose Division_Divcod is then NULL; the
        ' two INNER JOINs drop records lacking HoteInfos or a regime.
        texte &= vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "

        ' Filters added to the deleted flag: rows whose Hote_Elecom equals TypeHote.Commercial are
        ' left out when the UseStagiaire parameter is false; outgoing divisions are left out
        ' unless bVisuDivisionSortante is set, while records without a division are kept; only
        ' establishments listed by Autorisation.GetListEtab are shown.
        texte &= "WHERE TSF_Hote.Hote_Supprime = True "
        ''Stagiaires : Afficher ou pas
        If Not CBool(Variables.ListParametre("UseStagiaire").Parametre_Valeur) Then texte &= vbTab & "AND TSF_Hote.Hote_Elecom <> " & TypeHote.Commercial & " "
        ''Classes sortantes : Afficher ou pas
        If Not Variables.ConfigTS.Value("bVisuDivisionSortante", False) Then
            texte &= vbTab & "AND (TSF_Division.Division_Sortante = False "
            texte &= vbTab & vbTab & "OR TSF_Hote.Division_Id IS Null) "
        End If
        ''Établissement(s)
        texte &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "

        ' Grouping on every selected column keeps one row per record, and the rows come sorted by
        ' last name, then first name.
        texte &= "GROUP BY TSF_Hote.Hote_Id, TSF_Hote.HoteInfos_Id, TSF_Hote.Etab_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, Hote_Elecom, HoteInfos_INE, HoteInfos_Elenoet, Hote_Carte2, "
        texte &= vbTab & "TSF_Regime.Regime_Lib, Hote_Mode, TSF_Division.Division_Divcod,"
        texte &= vbTab & "TSF_Hote.Hote_Carte "
        texte &= "ORDER BY TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "

        GCDoublon = New DataSet("Hote")

        ' The DataSet filled here serves only as the error check; grdHote.Charger then runs the
        ' same text to fill the grid, with captions from rmLibelle.
        If Not BDD.ExecuteSelect(texte, "Hote", GCDoublon) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Chargement de la grille des élèves
            grdHote.Charger(texte, Me.Name, rmLibelle)
            ' Must come after Charger, because it hides columns of the freshly loaded band.
            ModifGridHote()

            cmdVisualiser.Visible = False
            ' Restore stays disabled until a selection change raises SelectChange; printing is
            ' offered only when the list has rows.
            cmdRestaurer.Enabled = False

            cmdImprimer.Enabled = (grdHote.Rows.Count > 0)
        End If

        'Curseur standard
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub

    Private Sub ModifGridHote()
        ' Met en forme les colonnes du fond de la grille
        grdHote.Bands(0).Columns.Item("Etab_Id").Hidden = True
        grdHote.Bands(0).Columns.Item("HoteInfos_Id").Hidden = True
        grdHote.Bands(0).Columns.Item("Hote_Elecom").Hidden = True
        grdHote.Bands(0).Columns.Item("HoteInfos_Elenoet").Hidden = True
        grdHote.Bands(0).Columns.Item("HoteInfos_INE").Hidden = True
        grdHote.Bands(0).Columns.Item("Hote_Carte2").Hidden = True
        ' Row selectors and extended row selection let the user pick several records at once.
        grdHote.Bands(0).Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        grdHote.Bands(0).Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
    End Sub

    ''' <summary>
    ''' Copies the grid's DataTable so the report data is separate from the live grid, names the
    ''' copy ListeFiche for the report, and returns Nothing if the treatment was cancelled; the cast
    ''' assumes the grid is bound to a DataTable.
    ''' </summary>
    Private Function EditionFicheSupprime() As DataSet
        Dim GCEtat As DataSet
        GCEtat = New DataSet

        GCEtat.Tables.Add(CType(Me.grdHote.DataSource, DataTable).Copy)

        ' Nomme la nouvelle table qui servira à l'édition
        GCEtat.Tables(0).TableName = "ListeFiche"

        ' Vérifie si le traitement a été annulé avant de contacter le serveur
        ' Return nothing si c'est le cas
        If TraitementAnnule Then Return Nothing

        Return GCEtat
    End Function

    ''' <summary>
    ''' Runs under StartTraitement: it gets the report data, writes it with its schema to
    ''' EditionDir\5006.xml, where the same code 5006 is passed to PrintEtat, and then shows the
    ''' Crystal form modally.
    ''' </summary>
    Private Sub Impression()
        Dim EtatNomFichier, EtatTitre As String
        Dim iCodEtat As Integer
        Dim GCEtat As DataSet
        EtatNomFichier = EditionDir & "\"
        GCEtat = New DataSet

        EtatTitre = String.Empty
        GCEtat = EditionFicheSupprime()

        iCodEtat = 5006
        EtatTitre = "LISTE DES HOTES" & vbNewLine
        EtatTitre &= "FICHES SUPPRIMEES"

        ' Vérifie si le traitement a été annulé avant de contacter le serveur
        If TraitementAnnule Then Exit Sub

        EtatNomFichier &= (iCodEtat.ToString & ".xml")

        ' When there is no data, either from cancellation or from an empty list, the treatment
        ' ends and the "no data" message is shown instead of an empty report.
        If GCEtat Is Nothing OrElse GCEtat.Tables(0).Rows.Count = 0 Then
            StopTraitement()
            MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Try
            ' Cancellation is switched off from here on, and an older file with the same name is
            ' deleted before writing.
            StopAnnulation()
            If System.IO.File.Exists(EtatNomFichier) Then System.IO.File.Delete(EtatNomFichier)
            GCEtat.WriteXml(EtatNomFichier, XmlWriteMode.WriteSchema)

            Dim MyCrystal As New Crystal.frmCrystal
            MyCrystal.PrintEtat(iCodEtat, 1, EtatTitre)
            ' The treatment is stopped before ShowDialog, so the progress display ends while the
            ' report window is open; errors also stop it and show the exception message.
            StopTraitement()
            MyCrystal.ShowDialog()
            MyCrystal.Dispose()

        Catch ex As Exception
            StopTraitement()
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Only makes the form visible and gives it focus; the list itself is loaded by the Load
    ''' handler.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()
        'fonction executé à la création de la Feuille (dans Load)
        Visible = True
        Focus()
    End Sub

End Class
