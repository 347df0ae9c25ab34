' Supports the screen that validates an FQE, a numbered batch of journal lines, for one
' establishment or for all the user's establishments, and lists the FQEs already validated. Every
' query reads cboEtab.Value, where 0 stands for "all" and expands to the ids returned by
' GetListEtab(). SelectVisaNumFQE proposes the next number and loads the visa text, and
' SelectListeCompte fills the account filter. ValidFQE runs inside one transaction: it inserts the
' FQE, advances the stored counter and attaches every grid line to it, then reloads the grid, the
' number and the main window's list. SelectFQE and ModifGridFQE fill and lay out the history grid.
Imports VELRELIA.Global.Autorisation
Imports VELRELIA.Affichage
Imports VELRELIA.Ressources
Imports VELRELIA.Global

Partial Public Class frmFQE
    Inherits VELRELIA.Forms.FormTS

    '---- Code spécifique à la ELRETRA ----
    '----------------------------------

#Region "Déclaration"

#End Region

#Region " Code généré par le Concepteur Windows Form "

#End Region

#Region "Chargement du Formulaire"
#Region "Combos"

    ''' <summary>
    ''' Loads two values into the form in one DataSet: the highest stored counter goes into
    ''' spnNumFqe, and the visa text goes into fEditeurRTF. The visa query only runs if the counter
    ''' query succeeded. Any failure shows the database message and leaves both controls as they
    ''' were.
    ''' </summary>
    Private Sub SelectVisaNumFQE()
        Dim dsFQE As DataSet
        Dim sSQL As String

        dsFQE = New DataSet

        Cursor.Current = Affichage.Curseur(Curseurs.Sablier)

        ' NumFQE
        sSQL = "SELECT MAX(EtabCompta_Num_Fqe) AS EtabCompta_Num_Fqe "
        sSQL &= "FROM TSC_EtabCompta "
        ' When the "ConfigNumBeFqeCommun" parameter is true, the counter is shared, so MAX runs
        ' over all listed establishments even if one is selected. For example, with site 3
        ' selected and the parameter true, sites 3 and 5 holding 12 and 20 give 20. ValidFQE
        ' writes the counter back under the same condition.
        If cboEtab.Value <> 0 AndAlso Not CBool(ListParametre.Item("ConfigNumBeFqeCommun").Parametre_Valeur) Then
            sSQL &= "WHERE Etab_Id = " & cboEtab.Value & " "
        Else
            sSQL &= "WHERE Etab_Id IN (" & GetListEtab() & ") "
        End If

        If Not BDD.ExecuteSelect(sSQL, "NumFQE", dsFQE) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            ' VisaFQE
            sSQL = "SELECT EtabCompta_Visa_Fqe "
            sSQL &= "FROM TSC_EtabCompta "
            If cboEtab.Value <> 0 Then
                sSQL &= "WHERE Etab_Id = " & cboEtab.Value & " "
            Else
                sSQL &= "WHERE Etab_Id IN (" & GetListEtab() & ") "
            End If
            ' Sorting by Etab_Id makes the row read below deterministic: with "all" selected, the
            ' visa shown is that of the lowest establishment id.
            sSQL &= " ORDER BY Etab_Id "

            If Not BDD.ExecuteSelect(sSQL, "VisaFQE", dsFQE) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' A NULL maximum means no counter row carries a value yet, so numbering starts at
                ' 1.
                spnNumFqe.Value = IIf(IsDBNull(dsFQE.Tables("NumFQE").Rows(0).Item("EtabCompta_Num_Fqe")), 1, dsFQE.Tables("NumFQE").Rows(0).Item("EtabCompta_Num_Fqe"))
                fEditeurRTF.TextRTF = Conversion.Convert.SiDbNull(dsFQE.Tables("VisaFQE").Rows(0).Item("EtabCompta_Visa_Fqe"), Conversion.Convert.RetourDbNull.ChaineVide)
            End If
        End If

        Cursor.Current = Affichage.Curseur(Curseurs.Neutre)
    End Sub

    ''' <summary>
    ''' Fills cboCompte with a leading "all accounts" entry of code 0, followed by the accounts
    ''' whose affectation code starts with 4 or 7. These accounts are narrowed by the _ELRETRA mode
    ''' and must be linked to the selected establishment(s).
    ''' </summary>
    Private Sub SelectListeCompte()
        Dim arrCompte As ArrayList, itmCompte As Item
        Dim sSQL As String, rmLibelle As Resources.ResourceManager

        arrCompte = New ArrayList

        Cursor.Current = Affichage.Curseur(Curseurs.Sablier)

        ' This local ResourceManager only supplies the label of the "all" entry and hides the
        ' form-level rmLibelle used by ModifGridFQE.
        rmLibelle = New Resources.ResourceManager("VELRELIA.Ressources.LibelleCombo", GetType(Ressources.Ressources).Assembly)

        itmCompte = New Item
        itmCompte.Code = 0
        itmCompte.Libelle = rmLibelle.GetString("CompteTous")
        arrCompte.Add(itmCompte)

        sSQL = "SELECT TSC_Compte.Compte_Id, (TSC_Compte.Compte_Lib || ' - ' || TSC_Compte.Compte_Cpt_Affect) AS Compte_Lib "
        sSQL &= "FROM TSC_Compte "
        ' The parentheses group the two LIKE tests so that every AND appended after them applies
        ' to both prefixes.
        sSQL &= "WHERE (Compte_Cpt_Affect LIKE '4%' "
        sSQL &= "		OR Compte_Cpt_Affect LIKE '7%') "
        '---- Code spécifique à la ELRETRA ----
        If _ELRETRA Then
            ' In ELRETRA mode only accounts of application 11 are kept. Each must be configured as a
            ' receivable, past-receivable or litigation account for the site(s), or be used by an
            ' advance type. Outside ELRETRA mode only accounts with no application are kept.
            sSQL &= "	AND TSC_Compte.Appli_Id = " & 11
            ' Opens a parenthesis that groups the four OR'ed IN tests. It is closed at the end of
            ' the advance-type test, so the whole group acts as one AND condition.
            sSQL &= " AND (TSC_Compte.Compte_Id IN ( " & _
                                "SELECT EtabConfig_CompteCreance       FROM ELRETRA_EtabConfig " & _
                                "WHERE ELRETRA_EtabConfig.Etab_Id " & IIf(cboEtab.Value <> 0, " = " & cboEtab.Value, " IN (" & GetListEtab() & ") ") & _
                            ") "
            sSQL &= "   OR TSC_Compte.Compte_Id IN ( " & _
                                "SELECT EtabConfig_CompteCreancePassee " & _
                                "FROM ELRETRA_EtabConfig " & _
                                "WHERE ELRETRA_EtabConfig.Etab_Id " & IIf(cboEtab.Value <> 0, " = " & cboEtab.Value, " IN (" & GetListEtab() & ") ") & _
                            ") "
            sSQL &= "   OR TSC_Compte.Compte_Id IN ( " & _
                                "SELECT EtabConfig_CompteContentieux   FROM ELRETRA_EtabConfig " & _
                                "WHERE ELRETRA_EtabConfig.Etab_Id " & IIf(cboEtab.Value <> 0, " = " & cboEtab.Value, " IN (" & GetListEtab() & ") ") & _
                            ") "
            ' This subquery has no establishment filter, but the EXISTS test appended below still
            ' restricts these accounts to the selected site(s).
            sSQL &= "   OR TSC_Compte.Compte_Id IN( " & _
                                "SELECT Compte_Id                      FROM ELRETRA_TypeAvance " & _
                            ") " & _
                    ") "
        Else
            ' ---- 29/03/2005 - Intégration avec le Code spécifique à la ELRETRA
            sSQL &= "	AND TSC_Compte.Appli_Id IS Null "
            ' ------------------------------------------------------------------
        End If
        '----------------------------------
        sSQL &= "   AND EXISTS (SELECT TSC_CompteEtab.Etab_Id "
        ' The EXISTS test keeps an account only if TSC_CompteEtab links it to the selected
        ' establishment or to at least one of the listed ones.
        sSQL &= "               FROM TSC_CompteEtab "
        sSQL &= "               WHERE TSC_CompteEtab.Compte_Id = TSC_Compte.Compte_Id "
        If cboEtab.Value <> 0 Then
            sSQL &= "               AND TSC_CompteEtab.Etab_Id = " & cboEtab.Value
        Else
            sSQL &= "               AND TSC_CompteEtab.Etab_Id IN (" & GetListEtab() & ") "
        End If
        sSQL &= "           ) "
        sSQL &= "ORDER BY Compte_Cpt_Affect "

        [Global].Controls.RempliCombo(sSQL, cboCompte, "Compte_Id", "Compte_Lib", arrCompte)

        ' Value 0 matches the "all accounts" entry built above, so each reload resets the filter
        ' to every account.
        cboCompte.Value = 0

        Cursor.Current = Affichage.Curseur(Curseurs.Neutre)

    End Sub

    '#Region "Combos"
#End Region

#Region "Edition"

#Region "ConfigFQE"
    ''' <summary>
    ''' Returns True only when the number in spnNumFqe is above the highest Fqe_Num already stored
    ''' for the selected site(s). For example, if the highest is 12, then 13 or more passes and 12
    ''' fails. It also returns False after showing the message when the query fails. Unlike the
    ''' counter logic, it filters only by cboEtab and ignores the shared-numbering parameter.
    ''' </summary>
    Private Function IsNumFqeNormal() As Boolean
        Dim sSQL As String
        Dim dsNumFqe As DataSet
        Dim iNumFqeMax As Integer

        dsNumFqe = New DataSet

        ' COALESCE turns "no FQE yet" into 0, so number 1 is accepted for a first FQE.
        sSQL = "  SELECT COALESCE(MAX(Fqe_Num),0) as ProchainNumFQE "
        sSQL &= " FROM TSC_Fqe "
        If cboEtab.Value <> 0 Then
            sSQL &= " WHERE Etab_Id = " & cboEtab.Value
        Else
            sSQL &= " WHERE Etab_Id IN (" & GetListEtab() & ") "
        End If

        If Not BDD.ExecuteSelect(sSQL, "ProchainNumFQE", dsNumFqe, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Else
            iNumFqeMax = 0

            If dsNumFqe.Tables("ProchainNumFQE").Rows.Count > 0 Then
                iNumFqeMax = dsNumFqe.Tables("ProchainNumFQE").Rows(0).Item("ProchainNumFQE")
            End If

            If spnNumFqe.Value < (iNumFqeMax + 1) Then
                Return False
            Else
                Return True
            End If
        End If
    End Function
#End Region

#Region "EditionFQE"
    ''' <summary>
    ''' Validates the FQE in a single transaction with these steps: get a new id, insert the header,
    ''' log the event, set the counter to number + 1, and set Fqe_Id on every grid line that has a
    ''' Journal_Id. Any failure jumps to Fin. There, bError decides whether to roll back, and the
    ''' grid is cleared so that the user reloads it.
    ''' </summary>
    Private Sub ValidFQE()
        Dim dsFQE, dsTest As DataSet
        Dim iFQE_Id As Integer, sSQL, sMsg As String
        Dim cellactivatedrow As Infragistics.Win.UltraWinGrid.UltraGridRow

        Dim bError As Boolean = False

        Cursor.Current = Affichage.Curseur(Curseurs.Sablier)

        ' bError is still False here, so a failure to open or to begin the transaction reaches Fin
        ' without a rollback or Close and only restores the cursor.
        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        If Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' From this point on, any jump to Fin rolls back the transaction and closes the
        ' connection.
        bError = True

        ' Avoir le bon Id
        dsFQE = New DataSet

        ' NextId returns the new key in the first cell of the first table. That key is used for
        ' both the header insert and the journal updates.
        If Not BDD.ExecuteStoredProcedure("SELECT NextId('TSC_FQE')", dsFQE, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If
        iFQE_Id = dsFQE.Tables(0).Rows(0).Item(0)

        ' --------------------------------
        ' --- Ajouter les infos de la FQE
        ' --------------------------------

        sSQL = "INSERT INTO TSC_FQE "
        sSQL &= "(Fqe_Id, Etab_Id, Fqe_Num, Fqe_Titre, Fqe_Date, Fqe_User) "
        sSQL &= "VALUES ("
        sSQL &= iFQE_Id & ", "
        ' With "all" selected, the FQE is stored with a NULL Etab_Id. The history list shows these
        ' FQEs as 'Tous les établissements'.
        sSQL &= IIf(cboEtab.Value <> 0, cboEtab.Value, "Null") & ", "
        sSQL &= spnNumFqe.Value & ", "
        sSQL &= Conversion.Convert.ToTxtBDD(txtTitre.Text) & ", "
        sSQL &= Conversion.Convert.ToDateBDD(dtDate.Value) & ", "
        sSQL &= Conversion.Convert.ToTxtBDD([Global].Variables.User_Nom) & " "
        sSQL &= ")"

        If Not BDD.ExecuteInsert(sSQL) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        [Global].Evenement.SetEvenSoft(Acte.ValidationFQE, "Validation FQE N°" & spnNumFqe.Value)

        ' ---------------------
        ' --- EtabCompta_Num_Fqe
        ' ---------------------

        sSQL = "UPDATE TSC_EtabCompta "
        sSQL &= "SET "
        ' The stored counter becomes the next number to propose. For example, validating FQE 13
        ' stores 14, which the refresh through SelectVisaNumFQE then loads into spnNumFqe. The
        ' WHERE condition repeats the one in SelectVisaNumFQE so that the same rows are read and
        ' written.
        sSQL &= "EtabCompta_Num_Fqe = " & spnNumFqe.Value + 1
        If cboEtab.Value <> 0 AndAlso Not CBool(ListParametre.Item("ConfigNumBeFqeCommun").Parametre_Valeur) Then
            sSQL &= " WHERE Etab_Id = " & cboEtab.Value
        Else
            sSQL &= " WHERE Etab_Id IN (" & GetListEtab() & ") "
        End If

        If Not BDD.ExecuteUpdate(sSQL) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' Grid rows whose Journal_Id is NULL are skipped and stay unattached.
        For Each cellactivatedrow In grdEncaiss.Rows

            If Not IsDBNull(cellactivatedrow.Cells("Journal_Id").Value) Then

                ' 1ère étape, vérifier que la ligne dans grdEncaiss existe toujours
                ' dans la table (Pas de création d'une nouvelle FQE dans un autre 
                ' poste)
                dsTest = New DataSet

                ' Re-reads the line inside the transaction to detect lines removed since the grid
                ' was loaded, for example by an FQE validated on another workstation.
                sSQL = "SELECT Journal_Id FROM TSC_Journal WHERE Journal_Id = " & cellactivatedrow.Cells("Journal_Id").Value

                If Not BDD.ExecuteSelect(sSQL, "LigneToujoursExistante", dsTest) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo Fin
                Else

                    ' Ligne n'existe plus tout simple
                    If dsTest.Tables(0).Rows.Count = 0 Then

                        ' The message names the accounting piece and the hosted person when one is
                        ' present, otherwise the Jet_Cj cell text.
                        sMsg = "La pièce comptable n°" & cellactivatedrow.Cells("Journal_Piece").Value & " sur "

                        If IsDBNull(cellactivatedrow.Cells("Hote_Elenom").Value) Then
                            sMsg &= cellactivatedrow.Cells("Jet_Cj").Text
                        Else
                            sMsg &= cellactivatedrow.Cells("Hote_Elenom").Text & " " & cellactivatedrow.Cells("Hote_Elepre").Text
                        End If

                        sMsg &= " a été modifiée depuis le moment " & _
                                    "où vous avez demandé cette visualisation." & vbCrLf & vbCrLf

                        sMsg &= "Pour valider la FQE, vous devez d'abord rafraîchir le tableau."


                        MessageBox.Show(sMsg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

                        GoTo Fin

                    Else

                        ' Attaching the line through Fqe_Id is what marks it as included in this
                        ' FQE.
                        sSQL = "UPDATE TSC_Journal "
                        sSQL &= "SET "
                        sSQL &= "Fqe_Id = " & iFQE_Id & " "
                        sSQL &= "WHERE Journal_Id = " & cellactivatedrow.Cells("Journal_Id").Value & " "

                        If Not BDD.ExecuteUpdate(sSQL) Then
                            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            GoTo Fin
                        End If

                    End If

                End If

            End If

        Next
        ' Everything above becomes permanent only at this commit. Before it, any jump rolls back
        ' all of the work together.
        If Not BDD.CommitTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' bError is cleared before Close so that a Close failure after the commit does not attempt
        ' a rollback.
        bError = False

        If Not BDD.Close() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' Rafraîchit le tableau
        Call SelectEncaiss()

        ' Rafraîchir le VisaFQE / NumFQE
        Call SelectVisaNumFQE()

        ' Cacher les recettes encore à éditer
        Call Variables.fMain.InitEncaiss()

        ' RAZ txtTitre
        txtTitre.Text = ""

' Reached both by falling through after success and by every GoTo. Only the error path rolls back,
' closes and clears the grid.
Fin:
        If bError Then
            If Not BDD.RollbackTransaction(False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            If Not BDD.Close() Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' Clearing the grid and disabling printing after a failure forces a reload before the
            ' user retries.
            Call InitGridEncaiss()
        End If

        Cursor.Current = Affichage.Curseur(Curseurs.Neutre)


    End Sub

    '#Region "ValidationFQE"
#End Region

    ''' <summary>
    ''' Empties grdEncaiss and disables both print buttons, so nothing can be printed from a stale
    ''' or failed list.
    ''' </summary>
    Private Sub InitGridEncaiss()
        ' Nettoyer le tableau
        grdEncaiss.Clear()

        ' Désactiver les boutons Imprimer
        cmdImprimer.Enabled = False
        cmdEditionDefinitive.Enabled = False
    End Sub

#End Region

#Region "Historique"

    ''' <summary>
    ''' The history buttons use the ELRETRA right or the standard right, depending on the mode.
    ''' </summary>
    Private Sub ChargeTabPageHistorique()
        '---- Code spécifique à la ELRETRA ----
        If _ELRETRA Then
            BoutonsHistorique.AccesBoutons(Droit.frmFQEDRC)
        Else
            BoutonsHistorique.AccesBoutons(Droit.frmFQE)
        End If
        '----------------------------------

        Call SelectFQE()
    End Sub

    ''' <summary>
    ''' Fills the history grid with the FQEs of the user's establishments, plus the FQEs stored
    ''' without an establishment, newest date first and then highest number first. For an FQE with a
    ''' site, the _ELRETRA test compares it with the establishment of the linked creance. For an FQE
    ''' without a site, any such line counts.
    ''' </summary>
    Private Sub SelectFQE()
        Dim sSQL As String

        Cursor.Current = Affichage.Curseur(Curseurs.Sablier)

        ' Selectionner les FQE
        sSQL = "  SELECT TSC_Fqe.Fqe_Id, TO_CHAR(TSC_Fqe.Fqe_Date, 'DD/MM/YY') AS Fqe_Date, TSC_Fqe.Fqe_Num, TSC_Fqe.Fqe_Titre, " & _
                       "   TSF_Etab.Etab_Id, COALESCE(TSF_Etab.Etab_Nom, 'Tous les établissements') AS Etab_Nom, TSC_Fqe.Fqe_User  " & _
                       " FROM TSC_Fqe " & _
                       "   LEFT JOIN TSF_Etab ON TSC_Fqe.Etab_Id = TSF_Etab.Etab_Id " & _
                       " WHERE " & _
                       " ( " & _
                       " 	 ( " & _
                       " 		TSC_Fqe.Etab_Id IS Null " & _
                       " 		AND " & _
                       " 		TSC_Fqe.Fqe_Id " & IIf(_ELRETRA, "", "NOT") & " IN " & _
                       " 		( " & _
                       " 			SELECT DISTINCT TSC_Journal.Fqe_Id " & _
                       " 			FROM TSC_Journal " & _
                       " 			INNER JOIN TSC_JournalCreance AS JC ON TSC_Journal.Journal_Id = JC.Journal_Id " & _
                       " 			INNER JOIN ELRETRA_Creance AS Cr ON Cr.Creance_Id = JC.Creance_Id " & _
                       " 			WHERE TSC_Journal.Fqe_Id IS NOT Null " & _
                       "	          AND (TSC_Journal.Journal_Acte = " & 1001 & " " & _
                       "		        OR TSC_Journal.Journal_Acte = " & 1002 & " " & _
                       "		        OR TSC_Journal.Journal_Acte = " & 1003 & " " & _
                       "		        OR TSC_Journal.Journal_Acte = " & 1004 & " " & _
                       "		        OR TSC_Journal.Journal_Acte = " & 1005 & ") " & _
                       " 		) " & _
                       " 	 ) " & _
                       " 	 OR " & _
                       " 	 ( " & _
                       " 		TSC_Fqe.Etab_Id IS NOT Null " & _
                       " 		AND " & _
                       " 		(TSC_Fqe.Fqe_Id, TSF_Etab.Etab_Id) " & IIf(_ELRETRA, "", "NOT") & " IN " & _
                       " 		( " & _
                       " 			SELECT DISTINCT TSC_Journal.Fqe_Id, Cr.Etab_Id " & _
                       " 			FROM TSC_Journal " & _
                       " 			INNER JOIN TSC_JournalCreance AS JC ON TSC_Journal.Journal_Id = JC.Journal_Id " & _
                       " 			INNER JOIN ELRETRA_Creance AS Cr ON Cr.Creance_Id = JC.Creance_Id " & _
                       " 			WHERE TSC_Journal.Fqe_Id IS NOT Null " & _
                       "	          AND (TSC_Journal.Journal_Acte = " & 1001 & " " & _
                       "		        OR TSC_Journal.Journal_Acte = " & 1002 & " " & _
                       "		        OR TSC_Journal.Journal_Acte = " & 1003 & " " & _
                       "		        OR TSC_Journal.Journal_Acte = " & 1004 & " " & _
                       "		        OR TSC_Journal.Journal_Acte = " & 1005 & ") " & _
                       " 		) " & _
                       " 	 ) " & _
                       " ) " & _
                       "   AND (TSC_Fqe.Etab_Id IS Null OR TSC_Fqe.Etab_Id IN (" & GetListEtab() & ") )" & _
                       " ORDER BY TSC_Fqe.Fqe_Date DESC, TSC_Fqe.Fqe_Num DESC "

        ' BeginUpdate and EndUpdate wrap both the fill and the layout changes, so the grid redraws
        ' once with its final columns.
        grdFQE.BeginUpdate()

        grdFQE.RempliGrid(sSQL, True, False, False, False)

        Call ModifGridFQE()

        grdFQE.EndUpdate()

        Cursor.Current = Affichage.Curseur(Curseurs.Neutre)

    End Sub

    ''' <summary>
    ''' Sets the history grid's captions, widths and visibility. Each caption is read from rmLibelle
    ''' under the key made of the form's Name, a dot and the column key, so every column returned by
    ''' SelectFQE needs a matching resource string.
    ''' </summary>
    Private Sub ModifGridFQE()
        Dim grdBand As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim column As Infragistics.Win.UltraWinGrid.UltraGridColumn

        grdBand = grdFQE.Bands(0)

        For Each column In grdBand.Columns
            column.Header.Caption = rmLibelle.GetString(Name & "." & column.Key)
        Next

        ' The date arrives as text already formatted DD/MM/YY by the query and is made read-only.
        grdBand.Columns("Fqe_Date").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        grdBand.Columns("Fqe_Date").Width = 70

        grdBand.Columns("Fqe_Num").Width = 90

        grdBand.Columns("Fqe_Titre").Width = 220

        grdBand.Columns("Fqe_User").Width = 90

        grdBand.Columns("Etab_Nom").Width = 150


        ' The ids stay in the rows but are hidden from the user.
        grdBand.Columns("Fqe_Id").Hidden = True
        grdBand.Columns("Etab_Id").Hidden = True
        ' With exactly one configured establishment, the establishment column adds no information
        ' and is hidden.
        grdBand.Columns("Etab_Nom").Hidden = [Global].Variables.ListEtabConfig.Count = 1

    End Sub
#End Region

    '#Region "Edition"
#End Region

End Class
