' Manages the bordereau (BE) form: it saves the RTF visa text into the establishment settings,
' deletes or duplicates the bordereau selected in the history grid, loads the tabs, and queries
' the receipts that are not yet on a bordereau. The establishment combo cboEtab drives every query
' and update. Its value 0 stands for all the establishments returned by Autorisation.GetListEtab.
' The _ELRETRA flag selects which rights apply, which saved filter file is read, and which
' receipts are counted. Tab pages are loaded through ChargeTabBE, which marks the current tab's
' Tag as loaded and then leaves entry mode.
Imports VELRELIA.Global
Imports VELRELIA.Edition
Imports VELRELIA.Forms
Imports VELRELIA.Edition.Constantes
Imports VELRELIA.Affichage
Imports VELRELIA.Database
Imports VELRELIA.ControlsLook


Partial Public Class frmBE
    Inherits FormTS

#Region "Déclaration des variables"

#End Region


#Region "Méthodes Evènementielles"
    ''' <summary>
    ''' Handles the RTF editor's save event. With a specific establishment the update touches only
    ''' that row. With value 0 it asks for confirmation first and then targets every authorised
    ''' establishment. Both No and Cancel return before anything is executed.
    ''' </summary>
    Private Sub fEditeurRTF_SaveRTF(ByVal textRTF As String) Handles fEditeurRTF.SaveRTF
        Dim req As String

        req = "UPDATE TSC_EtabCompta "
        ' The RTF text is converted by ToTxtBDD into its SQL text form, since it is concatenated
        ' straight into the statement.
        req += " SET EtabCompta_Visa_Be = " + VELRELIA.Conversion.Convert.ToTxtBDD(textRTF)
        If cboEtab.Value <> 0 Then
            req += " WHERE Etab_Id = " & cboEtab.Value
        Else
            If MessageBox.Show("Vous êtes sur le point d'appliquer ce nouveau Visa à tous les établissements." + _
                    "Voulez-vous continuer ?", _
                    Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning) <> DialogResult.Yes Then
                Exit Sub
            End If
            req += " WHERE Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        End If
        ' ExecuteUpdate reports failure by returning False. ErrorMessage then holds the reason,
        ' which is shown to the user.
        If Not Variables.BDD.ExecuteUpdate(req) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Reloads the history detail only when at least one row is selected, so clearing the selection
    ''' leaves the detail unchanged.
    ''' </summary>
    Private Sub grdBE_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles grdBE.AfterSelectChange
        If grdBE.Selected.Rows.Count > 0 Then
            SelectEncaissHisto()
        End If
    End Sub

    ''' <summary>
    ''' Deletes the first selected bordereau after a set of checks in order. A row must be selected.
    ''' A null Etab_Id, meaning the bordereau covers every establishment, requires HasAccessAllEtab.
    ''' The user must confirm. Finally IsSupprimableBE must accept the row before DeleteBE runs.
    ''' </summary>
    Private Sub BoutonsHistorique_SupprimerClick() Handles BoutonsHistorique.SupprimerClick
        If grdBE.Selected.Rows.Count > 0 Then
            If IsDBNull(grdBE.Selected.Rows(0).Cells("Etab_Id").Value) Then
                ' Uniquement les Super Utilisateurs ont accès à ce Bordereau.
                If Not Autorisation.HasAccessAllEtab() Then
                    ' Ce n'est pas un Super Utilisateur alors il ne peut pas supprimer de donnée.
                    MessageBox.Show("Ce bordereau concerne tous les établissements," + vbCrLf + _
                                    "seul un utilisateur étant autorisé à tous les afficher peut le supprimer." + vbCrLf + vbCrLf + _
                                    "Vos droits d'utilisateur ne vous permettent pas d'avoir accès à cette fonction.", _
                                    Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If
            If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprBE"), Application.ProductName, MessageBoxButtons.YesNo) = DialogResult.Yes Then
                ' The deletability test comes after the confirmation, so the user may confirm and
                ' then be told that deletion is impossible.
                If IsSupprimableBE(grdBE.Selected.Rows(0)) Then
                    DeleteBE()
                Else
                    MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSuppressionImpossible"), Application.ProductName, MessageBoxButtons.OK)
                End If
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectBE"), Application.ProductName, MessageBoxButtons.OK)
        End If

    End Sub
    ''' <summary>
    ''' Printing a duplicate needs a selected bordereau; otherwise the same selection message as for
    ''' deletion is shown.
    ''' </summary>
    Private Sub cmdDuplicata_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDuplicata.Click
        If grdBE.Selected.Rows.Count > 0 Then
            ImprimeDuplicata()
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectBE"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub
#End Region

#Region "Gestion des Tabs"

    ''' <summary>
    ''' With Saisie True every tab except the selected one is disabled, which keeps the user on the
    ''' current tab; with False all tabs are enabled.
    ''' </summary>
    Private Sub ModeControlBE(ByVal Saisie As Boolean)
        Dim Tb As Infragistics.Win.UltraWinTabControl.UltraTab
        For Each Tb In tabBE.Tabs
            If Tb.Selected Then
                Tb.Enabled = True
            Else
                Tb.Enabled = Not Saisie
            End If
        Next
        Select Case tabBE.SelectedTab.Key
            Case "Edition"
            Case "Historique"
        End Select
    End Sub

    '--> GESTION des TABS
    Private Sub ChargeTabBE()
        ' Tag True marks the tab as loaded. ResetTab clears these flags, so callers can tell which
        ' tabs were loaded since the last reset.
        tabBE.SelectedTab.Tag = True
        Select Case tabBE.SelectedTab.Key
            Case "Edition"
                ChargeTabPageEdition()
            Case "Historique"
                ChargeTabPageHistorique()
        End Select
        ' Loading always ends outside entry mode, which re-enables every tab.
        ModeControlBE(False)
    End Sub

    ''' <summary>
    ''' Marks every tab as not loaded except the one on screen, which keeps True.
    ''' </summary>
    Private Sub ResetTab()
        Dim Tb As Infragistics.Win.UltraWinTabControl.UltraTab
        For Each Tb In tabBE.Tabs
            Tb.Tag = False
        Next
        tabBE.SelectedTab.Tag = True
    End Sub

    '--> DONNEES DES TABS
    '.. Gestion du Tab Edition
    Private Sub ChargeTabPageEdition()
        'init control print
        Autorisation.AccesTab(Droit.SuiviJournalier, tabBE.Tabs("Edition"))
        ' Standard rights come first: the tab uses SuiviJournalier, the BE number spinner and the
        ' visa button use SuiviBE, and definitive edition uses SuiviJournalier.
        Autorisation.AccesControl(Droit.SuiviBE, spnNumBe)

        cmdEditerRTFVisa.AccesBoutons(Droit.SuiviBE)
        cmdEditionDefinitive.AccesBoutons(Droit.SuiviJournalier)

        ' The ELRETRA rights are applied after the standard ones, so in ELRETRA mode they are the last
        ' applied to these buttons.
        If _ELRETRA Then
            cmdEditerRTFVisa.AccesBoutons(Droit.SuiviBE_ELRETRA)
            cmdEditionDefinitive.AccesBoutons(Droit.SuiviJournalier_ELRETRA)
        End If

        ' A new RTF editor is created on each load of this tab. Because fEditeurRTF_SaveRTF is
        ' attached with Handles, assigning the WithEvents field moves the handler onto the new
        ' instance.
        fEditeurRTF = New frmEditeurRTF()

        '-- Init des Champs Date
        tsPeriodeEdition.InitPeriode(TS_Periode.InitDate.DateEnCours)
        dtDate.Value = Date.Today

        'select le mode de paiement
        grdModePaiement.Charger(TS_SelectGrid.TypeGrille.ModePaiementEncaissement)

        'Init du control Etablissement
        If Autorisation.HasAccessAllEtab Then
            ' Users with access to all establishments get the combined choice, which the queries
            ' treat as value 0; other users get only their own list.
            cboEtab.InitTous()
        Else
            cboEtab.Init()
        End If

        'Init the SelectPrinter
        SelectPrinter.Charger()

        'Load Compte
        SelectListeCompte()

        'Afficher la selection carte jetable uniquement si la gestion est active
        chkCJ.Visible = CBool(Variables.ListParametre("UseCarteJetable").Parametre_Valeur)

        '-- Combo Tri
        Dim Dic As New Infragistics.Win.ValueList
        ' The sort labels come from the Tri resource set, keyed by the same Tri values stored as
        ' item data, so the display text follows the resource language.
        Dim dicTriCompta As New System.Resources.ResourceManager("VELRELIA.Ressources.Tri", GetType(VELRELIA.Ressources.Ressources).Assembly)
        Dic.ValueListItems.Add(Tri.Date, dicTriCompta.GetString(Tri.Date))
        Dic.ValueListItems.Add(Tri.DateHote, dicTriCompta.GetString(Tri.DateHote))
        Dic.ValueListItems.Add(Tri.EtabImmeuble, dicTriCompta.GetString(Tri.EtabImmeuble))
        triEncaiss.ValueList = Dic

        Dim Edition As XMLEdit
        ' The saved selection file differs between ELRETRA and standard mode, so each mode restores
        ' its own filters into grpSelectionEdition.
        Edition = New XMLEdit(Variables.FilterDir & "\" & IIf(_ELRETRA, VELRELIA.Edition.ELRETRA.TSDRC_Libellé_Bordereau, VELRELIA.Edition.TS_Compta.TSC_Libellé_Bordereau))
        Edition.ReadSelect(grpSelectionEdition)

        Dim Elecom As String
        Elecom = VELRELIA.Global.Autorisation.GetListElecom(True)

        ' A non-empty Elecom restriction empties the selector and puts the restricted list in
        ' ValeurDisabled. An empty string leaves the selector as it was.
        If Elecom <> "" Then
            selEleCom.Valeur = ""
            selEleCom.ValeurDisabled = Elecom
        End If

        'mise à jour de la BDD avec le num du BE
        SelectVisaNumBE()

        'binding de la périodes
        AddHandler tsPeriodeEdition.ValueChanged, AddressOf tsPeriodeEdition_ValueChanged
    End Sub

    ''' <summary>
    ''' Shows the date of the oldest receipt that is not yet on a bordereau (Be_Id is null). It
    ''' counts encaissement journal lines on accounts whose affectation starts with 5, for the
    ''' chosen establishment or establishments. Both labels are hidden when no such line exists.
    ''' </summary>
    Private Sub SelectDateAncienEncaiss()
        Dim RS As New DataSet
        Dim req As String

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attendre)
        '--> Recherche de la plus vieille date encaiss
        req = "SELECT MIN(TSC_Journal.Journal_Date_Heure_Action) AS DateEncaiss "
        req &= "FROM TSC_Journal "
        req &= "	INNER JOIN TSC_Compte ON TSC_Journal.Compte_Id = TSC_Compte.Compte_Id "
        req &= "	INNER JOIN TSC_JournalEncaiss ON TSC_Journal.Journal_Id = TSC_JournalEncaiss.Journal_Id "
        req &= "	LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        req &= "	LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id "
        req &= "	LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "
        req &= "WHERE TSC_Journal.Journal_Acte = " & VELRELIA.Global.Acte.Encaissement & " "
        req &= "	AND TSC_JournalEncaiss.Be_Id IS Null "
        ' A line matches an establishment either through its host or through its card's
        ' distributor. Both joins are LEFT, so a line only needs one of them.
        If cboEtab.Value <> 0 Then
            req &= "	AND (TSF_Hote.Etab_Id = " & cboEtab.Value & " "
            req &= "		OR TSF_JetDistrib.Etab_Id = " & cboEtab.Value & ") "
        Else
            req &= "	AND (TSF_Hote.Etab_Id IN (" + Autorisation.GetListEtab() + ") "
            req &= "		OR TSF_JetDistrib.Etab_Id IN (" + Autorisation.GetListEtab() + ") ) "
        End If
        req &= "	AND TSC_Compte.Compte_Cpt_Affect LIKE '5%' "
        ' In ELRETRA mode only receipts whose piece also has a receivable line (TSC_JournalCreance)
        ' are counted; otherwise only pieces with no such line, so the two modes never share a
        ' receipt.
        req &= " AND " & IIf(_ELRETRA, "", "NOT") & " EXISTS (SELECT 1 FROM TSC_Journal AS J INNER JOIN TSC_JournalCreance AS JC ON J.Journal_Id = JC.Journal_Id WHERE JC.JournalCreance_Id IS NOT Null AND J.Journal_Piece = TSC_Journal.Journal_Piece)"
        ' MIN over zero rows still returns one row holding NULL, so Rows(0) exists whenever the
        ' select succeeds; the IsDBNull branch handles the empty case.
        If Not Variables.BDD.ExecuteSelect(req, "DateEncaiss", RS) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf IsDBNull(RS.Tables(0).Rows(0).Item("DateEncaiss")) Then
            lblTitreDateAncienEncaiss.Visible = False
            lblDateAncienEncaiss.Visible = False
        Else
            lblTitreDateAncienEncaiss.Visible = True
            lblDateAncienEncaiss.Visible = True
            lblDateAncienEncaiss.Text = CDate(RS.Tables(0).Rows(0).Item("DateEncaiss")).ToShortDateString
        End If
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Fills grdEncaiss from two queries into one DataSet. The first gives the payment accounts
    ''' (parent band) and the second gives the receipts grouped by piece, date and cheque details
    ''' (child band). Both are keyed by the label "Compte_Lib - Compte_Cpt_Affect". The two queries
    ''' share RequeteWhereEdition, so every child label has a parent. A child label without a parent
    ''' would make Relations.Add throw, because the relation creates a constraint.
    ''' </summary>
    Private Sub SelectEncaiss()
        Dim RS As New DataSet
        Dim req As String
        Dim relA As DataRelation

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attendre)

        'requete pour recuperer tout les types de moyens de paiements.
        req = "SELECT (TSC_Compte.Compte_Lib || ' - ' || TSC_Compte.Compte_Cpt_Affect) AS Compte_Lib "
        req += "FROM TSC_Journal "
        req += "	INNER JOIN TSC_JournalEncaiss ON TSC_Journal.Journal_Id = TSC_JournalEncaiss.Journal_Id "
        req += "	INNER JOIN TSC_Compte ON TSC_Journal.Compte_Id = TSC_Compte.Compte_Id "
        req += "	INNER JOIN TSC_MoyPaiement ON TSC_Compte.Compte_Id = TSC_MoyPaiement.Compte_Id "
        req += "	LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        req += "	LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id "
        req += "	LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "
        req += RequeteWhereEdition()
        req += "GROUP BY TSC_Compte.Compte_Cpt_Affect, TSC_Compte.Compte_Lib "
        If Not Variables.BDD.ExecuteSelect(req, "MoyPaiement", RS) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            'requete pour recuperer tout les types de moyens de paiements ainsi que les encaissements.
            req = "SELECT (TSC_Compte.Compte_Lib || ' - ' || TSC_Compte.Compte_Cpt_Affect) AS Compte_Lib, "
            req += "	TSC_Journal.Journal_Date_Heure_Action, "
            ' Host and card fields are aggregated because every journal line of one piece with the
            ' same payment details collapses into a single row; several hosts therefore show up
            ' joined in one cell.
            req += "	GROUP_CONCAT(TSF_Hote.Hote_Elenom || ' ' || TSF_Hote.Hote_Elepre) As Hote_EleNom, GROUP_CONCAT(TSF_Hote.Hote_Carte::text) AS Hote_Carte, "
            req += "	GROUP_CONCAT(CASE TSF_Hote.Hote_EleCom "
            req += "		WHEN " & CInt(TypeHote.Particulier) & " THEN '" & rmTypeHote.GetString(CInt(TypeHote.Particulier)) & "' "
            req += "		WHEN " & CInt(TypeHote.GB) & " THEN '" & rmTypeHote.GetString(CInt(TypeHote.GB)) & "' "
            req += "		WHEN " & CInt(TypeHote.ENL) & " THEN '" & rmTypeHote.GetString(CInt(TypeHote.ENL)) & "' "
            req += "	END) AS Hote_EleCom, "
            ' Debits are stored in cents. The sum is divided by 100 and formatted: for example
            ' 12345 becomes 123.45, with the locale decimal separator from D.
            ' Journal_Mnt_Debit_Num keeps the raw integer sum for numeric use.
            req += "	GROUP_CONCAT(TSF_Jet.Jet_Cj::text) AS Jet_Cj, TSC_Journal.Journal_Piece, TO_CHAR(FLOAT4(SUM(TSC_Journal.Journal_Mnt_Debit)) / 100, '999990D99') AS Journal_Mnt_Debit, "
            req += "   SUM(TSC_Journal.Journal_Mnt_Debit) AS Journal_Mnt_Debit_Num, "
            req += "	TSC_JournalEncaiss.JournalEncaiss_Etab_Payeur, TSC_JournalEncaiss.JournalEncaiss_Lieu_Compens, "
            req += "	TSC_JournalEncaiss.JournalEncaiss_Num_Chq, "
            'cas spéciale pour ELRETRA, gérer le champs tireur, si il est renseigné on le prend sinon on prend l'hôte.
            req += "	CASE "
            req += "	    WHEN JournalEncaiss_Tireur Is Not Null AND JournalEncaiss_Tireur <> '' THEN JournalEncaiss_Tireur"
            req += "	    ELSE GROUP_CONCAT(Hote_Elenom || ' ' || Hote_Elepre)"
            req += "	END As JournalEncaiss_Tireur,"
            req += "	GROUP_CONCAT(TSC_JournalEncaiss.JournalEncaiss_Id::text) AS JournalEncaiss_Id "
            req += "FROM TSC_Journal "
            req += "	INNER JOIN TSC_JournalEncaiss ON TSC_Journal.Journal_Id = TSC_JournalEncaiss.Journal_Id "
            req += "	INNER JOIN TSC_Compte ON TSC_Journal.Compte_Id = TSC_Compte.Compte_Id "
            req += "	INNER JOIN TSC_MoyPaiement ON TSC_Compte.Compte_Id = TSC_MoyPaiement.Compte_Id "
            req += "	LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
            req += "	LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id "
            req += "	LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "
            req += RequeteWhereEdition()
            req += " GROUP BY TSC_Compte.Compte_Lib, TSC_Compte.Compte_Cpt_Affect, "
            req += " TSC_Journal.Journal_Date_Heure_Action, TSC_Journal.Journal_Piece, "
            req += " TSC_JournalEncaiss.JournalEncaiss_Etab_Payeur, TSC_JournalEncaiss.JournalEncaiss_Lieu_Compens, "
            req += " TSC_JournalEncaiss.JournalEncaiss_Num_Chq, "
            req += " TSC_JournalEncaiss.JournalEncaiss_Tireur "
            If Not Variables.BDD.ExecuteSelect(req, "Encaiss", RS) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' Links each account row to its receipts, giving the grid its two bands.
                relA = New DataRelation("relA", RS.Tables("MoyPaiement").Columns.Item("Compte_Lib"), RS.Tables("Encaiss").Columns.Item("Compte_Lib"))
                RS.Relations.Add(relA)

                grdEncaiss.BeginUpdate()
                grdEncaiss.DataSource = RS
                grdEncaiss.DataBind()
                ' Clearing the sorted columns of both bands drops any sort left over from a
                ' previous load of the grid.
                grdEncaiss.Bands(0).SortedColumns.Clear()
                grdEncaiss.Bands(1).SortedColumns.Clear()
                ModifGridEncaiss()
                grdEncaiss.EndUpdate()

                ' Printing becomes available only after both queries have succeeded.
                cmdImprimer.Enabled = True
                ' Both modes are tested separately because ELRETRA uses its own right.
                cmdEditionDefinitive.Enabled = (((Not _ELRETRA) AndAlso (Autorisation.TypeAcces(Droit.SuiviJournalier) = TypeAcces.Aucun)) OrElse ((_ELRETRA) AndAlso (Autorisation.TypeAcces(Droit.SuiviJournalier_ELRETRA) = TypeAcces.Aucun)))
            End If
        End If
        ' The default cursor is restored on the success path and on both error paths.
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub
#End Region
End Class
