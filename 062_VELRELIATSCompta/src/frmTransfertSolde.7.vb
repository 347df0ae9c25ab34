' Handles two parts of the balance-transfer form: cancelling transfers selected in the history
' grid, and preparing the Regroupement tab with its donors grid. DeleteTransfert first checks
' every selected transfer and its counterpart rows. Then, inside one database transaction, it
' deletes the journal entries of each piece, rebalances the linked créances and logs an event on
' each involved hote's record. After the commit it removes the pieces from the remote history for
' each établissement and reloads the grid. ChargeTabPageRegroupement sets rights and the account
' grid, and SelectListDonateurs reads that grid's selection to build a two-level DataSet of hotes
' and their accounts.
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Global
Imports VELRELIA.Forms

Partial Public Class frmTransfertSolde
    Inherits FormTS

#Region " Code généré par le Concepteur Windows Form "

#End Region

#Region " Récupération de code "

#End Region

#Region " Méthodes "

    Private Sub DeleteTransfert()
        ' Maps Etab_Id to the piece numbers deleted for that établissement. It is filled in the
        ' deletion loop and read only after a successful commit, to send one remote history
        ' deletion per établissement.
        Dim liste As New Dictionary(Of Integer, List(Of Integer))
        Dim listePiece As List(Of Integer)

        ' The wait cursor is set here, and every exit path below sets the cursor back to Neutre.
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        'Vérification de l'existence d'une fiche d'encaissement, d'une clôture de mois
        For Each grdRow As UltraGridRow In grdTransfertHisto.Selected.Rows
            ' All selected rows and all their child rows are checked before the database is
            ' opened. A single blocked transfer therefore cancels the whole deletion and nothing
            ' is written. A transfer is blocked if it is on a daily cash sheet (FQE_Num set), is
            ' in a month closure (BFM_Id set), or touches a non-authorised établissement.
            If Not IsDBNull(grdRow.Cells("FQE_Num").Value) Then
                grdTransfertHisto.CellFocus(grdRow.Cells("FQE_Num"), "Ce transfert fait partie d'une Fiche Quotidienne d'Encaissement. Il n'est donc pas supprimable")
                Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Neutre)
                Exit Sub
            End If
            If Not IsDBNull(grdRow.Cells("BFM_Id").Value) Then
                MessageBox.Show("Ce transfert fait déjà l'objet d'une clôture de mois. Il n'est donc pas supprimable", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Neutre)
                Exit Sub
            End If
            If grdRow.Cells("EtabAutorise").Value = False Then
                MessageBox.Show("Ce transfert concerne des élèves d'établissements auxquels vous n'avez pas accès. Vous ne pouvez donc pas le supprimer", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Neutre)
                Exit Sub
            End If
            ' Child rows carry the other side of the transfer and get the same three checks. The
            ' FQE_Num case focuses the parent row's cell, because the child cell is not passed.
            For Each grdRowCredit As UltraGridRow In grdRow.ChildBands(0).Rows
                If Not IsDBNull(grdRowCredit.Cells("FQE_Num").Value) Then
                    grdTransfertHisto.CellFocus(grdRow.Index, "FQE_Num", True, "Ce transfert fait partie d'une Fiche Quotidienne d'Encaissement. Il n'est donc pas supprimable")
                    Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Neutre)
                    Exit Sub
                End If
                If Not IsDBNull(grdRowCredit.Cells("BFM_Id").Value) Then
                    MessageBox.Show("Ce transfert fait déjà l'objet d'une clôture de mois. Il n'est donc pas supprimable", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Neutre)
                    Exit Sub
                End If
                If grdRowCredit.Cells("EtabAutorise").Value = False Then
                    MessageBox.Show("Ce transfert concerne des élèves d'établissements auxquels vous n'avez pas accès. Vous ne pouvez donc pas le supprimer", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Neutre)
                    Exit Sub
                End If
            Next
        Next

        'Ouverture de la transaction
        If Not Variables.BDD.Open Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Neutre)
            Exit Sub
        End If
        If Not Variables.BDD.BeginTransaction Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Neutre)
            Exit Sub
        End If

        ' This second pass runs on rows that the checks above already accepted, and all its writes
        ' go through the transaction opened just before.
        For Each grdRow As UltraGridRow In grdTransfertHisto.Selected.Rows
            Dim txtEven_Crediteur As String
            Dim txtEven_Debiteur As String
            ' In UnDonateur mode the parent row is the debited hote and the child rows are the
            ' credited ones. Otherwise the parent is the credited hote and the children are the
            ' donors, which is why the event calls below swap the Debit and Credit texts and
            ' amounts. A counterpart name is added only where that side faces exactly one other,
            ' different hote. When the single child has the parent's Hote_Id, neither text names
            ' anyone.
            If optNbDonateur.Value = "UnDonateur" Then
                If grdRow.ChildBands(0).Rows.Count > 1 Then
                    ' The IIf gives "Annulation d'un Vir. Vers ELRETRA" for a VersELRETRA transfer
                    ' and "Annulation d'un Vir.Int." (no space) for any other type.
                    txtEven_Debiteur = "Annulation d'un Vir." & IIf(_TypeTransfert = Journal.TypeTransf.VersELRETRA, " Vers ELRETRA", "Int.")
                    txtEven_Crediteur = "Annulation d'un Vir." & IIf(_TypeTransfert = Journal.TypeTransf.VersELRETRA, " Vers ELRETRA", "Int.") & " de " & grdRow.Cells("Hote_EleNom_Debit").Text & " " & grdRow.Cells("Hote_ElePre_Debit").Text
                ElseIf grdRow.ChildBands(0).Rows(0).Cells("Hote_Id").Text = grdRow.Cells("Hote_Id").Text Then
                    txtEven_Debiteur = "Annulation d'un Vir." & IIf(_TypeTransfert = Journal.TypeTransf.VersELRETRA, " Vers ELRETRA", "Int.")
                    txtEven_Crediteur = "Annulation d'un Vir." & IIf(_TypeTransfert = Journal.TypeTransf.VersELRETRA, " Vers ELRETRA", "Int.")
                Else
                    txtEven_Debiteur = "Annulation d'un Vir." & IIf(_TypeTransfert = Journal.TypeTransf.VersELRETRA, " Vers ELRETRA", "Int.") & " pour " & grdRow.ChildBands(0).Rows(0).Cells("Hote_EleNom_Credit").Text & " " & grdRow.ChildBands(0).Rows(0).Cells("Hote_ElePre_Credit").Text
                    txtEven_Crediteur = "Annulation d'un Vir." & IIf(_TypeTransfert = Journal.TypeTransf.VersELRETRA, " Vers ELRETRA", "Int.") & " de " & grdRow.Cells("Hote_EleNom_Debit").Text & " " & grdRow.Cells("Hote_ElePre_Debit").Text
                End If
            Else
                If grdRow.ChildBands(0).Rows.Count > 1 Then
                    txtEven_Debiteur = "Annulation d'un Vir." & IIf(_TypeTransfert = Journal.TypeTransf.VersELRETRA, " Vers ELRETRA", "Int.") & " pour " & grdRow.Cells("Hote_EleNom_Credit").Text & " " & grdRow.Cells("Hote_ElePre_Credit").Text
                    txtEven_Crediteur = "Annulation d'un Vir." & IIf(_TypeTransfert = Journal.TypeTransf.VersELRETRA, " Vers ELRETRA", "Int.")
                ElseIf grdRow.ChildBands(0).Rows(0).Cells("Hote_Id").Text = grdRow.Cells("Hote_Id").Text Then
                    txtEven_Debiteur = "Annulation d'un Vir." & IIf(_TypeTransfert = Journal.TypeTransf.VersELRETRA, " Vers ELRETRA", "Int.")
                    txtEven_Crediteur = "Annulation d'un Vir." & IIf(_TypeTransfert = Journal.TypeTransf.VersELRETRA, " Vers ELRETRA", "Int.")
                Else
                    txtEven_Debiteur = "Annulation d'un Vir." & IIf(_TypeTransfert = Journal.TypeTransf.VersELRETRA, " Vers ELRETRA", "Int.") & " pour " & grdRow.Cells("Hote_EleNom_Credit").Text & " " & grdRow.Cells("Hote_ElePre_Credit").Text
                    txtEven_Crediteur = "Annulation d'un Vir." & IIf(_TypeTransfert = Journal.TypeTransf.VersELRETRA, " Vers ELRETRA", "Int.") & " de " & grdRow.ChildBands(0).Rows(0).Cells("Hote_EleNom_Debit").Text & " " & grdRow.ChildBands(0).Rows(0).Cells("Hote_ElePre_Debit").Text
                End If

            End If

            'Raccourci pour ne pas dépasser 70 caractères
            If txtEven_Debiteur.Length > 70 Then
                ' The 70-character cut applies before " de " and the amount are appended in the
                ' SetEvenFiche calls. For example, an 85-character text keeps its first 70
                ' characters and then gets the amount suffix.
                txtEven_Debiteur = txtEven_Debiteur.Substring(0, 70)
            End If
            If txtEven_Crediteur.Length > 70 Then
                txtEven_Crediteur = txtEven_Crediteur.Substring(0, 70)
            End If

            Dim Sql As String
            'Récupération des créances liées à la transaction
            Sql = "  SELECT DISTINCT TSC_JournalCreance.Creance_Id"
            Sql &= " FROM TSC_Journal "
            Sql &= "   INNER JOIN TSC_JournalCreance ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id "
            Sql &= " WHERE TSC_Journal.Journal_Piece = " & grdRow.Cells("Journal_Piece").Text
            Dim dsCreance As New DataSet
            ' This select must run before the DELETE below, because it reaches the créances
            ' through the TSC_Journal rows of the piece, and those rows are removed next.
            If Not Variables.BDD.ExecuteSelect(Sql, "CreanceTransf", dsCreance) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Neutre)
                Return
            End If

            'Suppression de tous les journaux liés à la transaction
            Sql = "  DELETE"
            Sql &= " FROM TSC_Journal"
            Sql &= " WHERE Journal_Piece = " & grdRow.Cells("Journal_Piece").Text
            ' Removes every journal line sharing this Journal_Piece, so both the debit and the
            ' credit sides of the transfer go at once.
            If Not Variables.BDD.ExecuteDelete(Sql, False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Neutre)
                Return
            End If

            ' Groups pieces by établissement. For example, pieces 501 and 502 of établissement 3
            ' and piece 610 of établissement 7 give {3: [501, 502], 7: [610]}.
            If liste.ContainsKey(CInt(grdRow.Cells("Etab_Id").Value)) Then
                liste(CInt(grdRow.Cells("Etab_Id").Value)).Add(CInt(grdRow.Cells("Journal_Piece").Value))
            Else
                listePiece = New List(Of Integer)
                listePiece.Add(CInt(grdRow.Cells("Journal_Piece").Value))
                liste.Add(CInt(grdRow.Cells("Etab_Id").Value), listePiece)
            End If

            For Each drCre As DataRow In dsCreance.Tables(0).Rows
                ' Each distinct créance that was linked to the deleted journals is recomputed now
                ' that those lines are gone. A False result returns from the method before the
                ' commit is reached.
                If Not ELRETRA.ReequilibrerCreance(CInt(drCre("Creance_Id"))) Then
                    Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Neutre)
                    Return
                End If
            Next

            ' In UnDonateur mode the parent gets the debit text with its Journal_Mnt_Debit, and
            ' each child gets the credit text with its Journal_Mnt_Credit. In the other mode these
            ' are reversed, because the roles of parent and children are swapped.
            If optNbDonateur.Value = "UnDonateur" Then
                Evenement.SetEvenFiche(grdRow.Cells("Hote_Id").Value, evenementHote.TransfertEtablissement, txtEven_Debiteur & " de " & grdRow.Cells("Journal_Mnt_Debit").Value)
                For Each grdRowCredit As UltraGridRow In grdRow.ChildBands(0).Rows
                    Evenement.SetEvenFiche(grdRowCredit.Cells("Hote_Id").Value, evenementHote.TransfertEtablissement, txtEven_Crediteur & " de " & grdRowCredit.Cells("Journal_Mnt_Credit").Value)
                Next
            Else
                Evenement.SetEvenFiche(grdRow.Cells("Hote_Id").Value, evenementHote.TransfertEtablissement, txtEven_Crediteur & " de " & grdRow.Cells("Journal_Mnt_Credit").Value)
                For Each grdRowCredit As UltraGridRow In grdRow.ChildBands(0).Rows
                    Evenement.SetEvenFiche(grdRowCredit.Cells("Hote_Id").Value, evenementHote.TransfertEtablissement, txtEven_Debiteur & " de " & grdRowCredit.Cells("Journal_Mnt_Debit").Value)
                Next
            End If
        Next

        ' Mise à jour de la base pour la gestion des résultats
        If Not Variables.BDD.CommitTransaction Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' The remote history clean-up and the grid reload run only when both the commit and
            ' the close succeed.
            If Not Variables.BDD.Close Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' Suppression sur l'historique
                Try
                    If liste.Count > 0 Then
                        ' Remote deletion happens only when the EspaceNum application is activated
                        ' and Environnement reports this PC as a client for the configured proxy.
                        ' Otherwise only the local deletion takes place.
                        If Variables.ListAppli(Application_Id.EspaceNum).IsActivate AndAlso Environnement.Environnement.IsPcClient(Variables.Proxy) Then
                            'récupération des numéros de piece
                            Dim bError As Boolean = False
                            Dim objRem As New ClientWinSock.Remote(Variables.ConfigGeneral.Nom_PC_Serveur)
                            Dim err As String = ""
                            For Each numEtab As Integer In liste.Keys
                                listePiece = liste(numEtab)
                                ' Établissements without both an EspaceNum login and a password
                                ' are skipped and produce no error.
                                If Variables.ListEtabConfig(numEtab).EtabEspaceNum_Login <> "" AndAlso Variables.ListEtabConfig(numEtab).EtabEspaceNum_Pwd <> "" Then
                                    If Not objRem.SupprimerHistoriqueEncaissement(listePiece, Variables.ListEtabConfig(numEtab).EtabEspaceNum_Login, Variables.ListEtabConfig(numEtab).EtabEspaceNum_Pwd, Variables.Proxy, CStr(numEtab)) Then
                                        ' Messages are joined with ", ", for example "errA, errB".
                                        ' They are thrown once, after every établissement has been
                                        ' tried, so one failure does not stop the others. The
                                        ' local deletion is already committed either way.
                                        If err.Length > 0 Then
                                            err &= ", "
                                        End If
                                        err &= objRem.ErrorMessage
                                        bError = True
                                    End If
                                End If
                            Next
                            If bError Then
                                Throw New Exception(err)
                            End If
                        End If
                    End If
                Catch ex As Exception
                    MessageBox.Show("Suppression des transferts de solde sur l'espace numérique" & vbCrLf & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

                ' Saving and restoring the active row around the reload keeps the user's position
                ' in the refreshed history grid.
                grdTransfertHisto.ActiveRowSave()
                SelectTransfertHisto()
                grdTransfertHisto.ActiveRowRestaure()
            End If
        End If
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Neutre)
    End Sub


#Region "Regroupement"
    ''' <summary>
    ''' Prepares the Regroupement tab. Access to the tab and to the group button follows the
    ''' fiche_hote right, and the account grid is loaded with debit accounts. The beneficiary is
    ''' preset from _Hote_Id, and the beneficiary's account list is then loaded.
    ''' </summary>
    Private Sub ChargeTabPageRegroupement()
        Autorisation.AccesTab(Droit.fiche_hote, tabTransfert.Tabs("Regroupement"))
        cmdRegrouper.AccesBoutons(Droit.fiche_hote)

        grdDonateurs.ModeEdit = ControlsLook.ModeEdit.Update

        grdCompte.Charger(ControlsLook.TS_SelectGrid.TypeGrille.Compte_Debit)
        grdCompte.TextGrid = "Compte à débiter"

        IdentiteBeneficiaire.Init()
        ' Only a positive _Hote_Id preselects a beneficiary. Otherwise IdentiteBeneficiaire stays
        ' as Init left it.
        If _Hote_Id > 0 Then IdentiteBeneficiaire.Hote_Id = _Hote_Id

        SelectListeCompteBenef()

        ' The button starts disabled here, even when AccesBoutons has granted the right.
        cmdRegrouper.Enabled = False
    End Sub

    ''' <summary>
    ''' Fills grdDonateurs from three queries into one DataSet: the hotes, their hote-account pairs
    ''' from the journal, and the selected accounts. The first two are linked as parent and child
    ''' bands. The account restriction comes from grdCompte, so this must run after that grid is
    ''' loaded.
    ''' </summary>
    Private Sub SelectListDonateurs()
        Dim Sql As String
        Dim ds As New DataSet

        Dim valeur As String = String.Empty
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        ' Récupération des donateurs des élèves du compte transfert
        Sql = "  SELECT DISTINCT TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre,"
        Sql &= " TSF_Hote.Hote_Mode, TSF_Division.Division_Divcod "
        Sql &= " FROM TSF_Hote"
        Sql &= "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        ' The same établissement list and filterDonateurs.WhereValue are applied to both hote
        ' queries, so the Donateurs and HoteCompte tables are filtered alike.
        Sql &= " WHERE TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        Sql &= filterDonateurs.WhereValue
        Sql &= " ORDER BY TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "
        If Not Variables.BDD.ExecuteSelect(Sql, "Donateurs", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            grdDonateurs.ProgressBar.Visible = False
            Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Neutre)
            StopTraitement()
            Exit Sub
        End If

        ' The || operator joins the label and the affectation, so a label A with affectation B
        ' shows as "A - B".
        Sql = "  SELECT DISTINCT TSF_Hote.Hote_Id, TSC_Journal.Compte_Id, (Compte_Lib || ' - ' || Compte_Cpt_Affect) AS Compte_Lib"
        Sql &= " FROM TSF_Hote"
        Sql &= "	INNER JOIN TSC_Journal ON TSF_Hote.Hote_Id = TSC_Journal.Hote_Id"
        Sql &= "	INNER JOIN TSC_Compte ON TSC_Journal.Compte_Id = TSC_Compte.Compte_Id"
        Sql &= " WHERE TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        ' With an empty grdCompte, a single fixed id replaces the IN list so the clause stays
        ' well-formed. With rows but no selection, Valeur is empty and AllValeur puts every listed
        ' account into the IN list.
        If grdCompte.Rows.Count = 0 Then
            Sql &= " AND TSC_Journal.Compte_Id = " & -99 & " "
        Else
            valeur = grdCompte.Valeur
            If valeur = String.Empty Then valeur = grdCompte.AllValeur
            Sql &= " AND TSC_Journal.Compte_Id IN (" & valeur & ") "
        End If
        Sql &= filterDonateurs.WhereValue
        Sql &= " ORDER BY Compte_Lib "
        If Not Variables.BDD.ExecuteSelect(Sql, "HoteCompte", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            grdDonateurs.ProgressBar.Visible = False
            Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Neutre)
            StopTraitement()
            Exit Sub
        End If

        ' The Compte table uses the same account restriction as the HoteCompte query above, so
        ' both hold the same accounts.
        Sql = "  SELECT Compte_Id, (Compte_Lib || ' - ' || Compte_Cpt_Affect) AS Compte_Lib"
        Sql &= " FROM TSC_Compte"
        Sql &= " WHERE "
        If grdCompte.Rows.Count = 0 Then
            Sql &= " Compte_Id = " & -99 & " "
        Else
            valeur = grdCompte.Valeur
            If valeur = String.Empty Then valeur = grdCompte.AllValeur
            Sql &= " Compte_Id IN (" & valeur & ") "
        End If
        If Not Variables.BDD.ExecuteSelect(Sql, "Compte", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            grdDonateurs.ProgressBar.Visible = False
            Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Neutre)
            StopTraitement()
            Exit Sub
        End If

        ' With createConstraints set to False, no foreign key is added. A HoteCompte row whose
        ' Hote_Id is missing from Donateurs therefore does not make Relations.Add fail.
        Dim relation As New DataRelation("relA", ds.Tables("Donateurs").Columns("Hote_Id"), ds.Tables("HoteCompte").Columns("Hote_Id"), False)
        ds.Relations.Add(relation)
        ' Cancellation is checked after all three queries but before binding. A cancelled load
        ' leaves the grid's previous data in place.
        If TraitementAnnule Then
            grdDonateurs.ProgressBar.Visible = False
            Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Neutre)
            StopTraitement()
            Exit Sub
        Else
            grdDonateurs.BeginUpdate()
            grdDonateurs.DataSource = ds
            grdDonateurs.DataBind()
            ' Clearing the sorted columns on both bands lets rows appear in the ORDER BY order of
            ' the queries.
            grdDonateurs.Bands(0).SortedColumns.Clear()
            grdDonateurs.Bands(1).SortedColumns.Clear()

            ModifGridDonateurs()

            grdDonateurs.EndUpdate()
        End If

        ' Every exit path, including the error and cancel ones above, hides the progress bar,
        ' resets the cursor and calls StopTraitement.
        grdDonateurs.ProgressBar.Visible = False

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Neutre)

        StopTraitement()
    End Sub

#End Region

#End Region

End Class
