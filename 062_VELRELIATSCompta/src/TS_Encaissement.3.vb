' Loads and prepares the data behind the receipt entry control: the accounts offered in the grid,
' the receipt grid itself (empty or pre-filled from an existing journal entry), and the rows added
' for a payer or for each of that payer's debts. Each query is built by concatenation from the
' control's fields (_TypeEncaissement, _Etab_Id, _JournalId, _JournalPiece, sFiltreCompte) and run
' through BDD or the grid's fill helpers. Results go either to the form's controls or to
' grdSaisieEncaiss rows, whose amount columns hold text. The CreanceCLT mode adds creance columns,
' joins and ordering throughout, so the schema built in InitGridSaisieEncaiss must match the
' columns SelectEncaiss returns.
Imports VELRELIA.Global
Imports VELRELIA.Config
Imports VELRELIA.Database
Imports VELRELIA.Executable
Imports VELRELIA.Graphisme
Imports VELRELIA.Affichage
Imports VELRELIA.DateTime
Imports VELRELIA.IO
Imports VELRELIA.Passerelle
Imports VELRELIA.Validation
Imports VELRELIA.Ressources
Imports VELRELIA.EspaceNum
Imports VELRELIA.Conversion
Imports VELRELIA.ControlsLook
Imports VELRELIA.Forms
Imports VELRELIA.CRystal
Imports VELRELIA.Infragistics
Imports VELRELIA.DataClass
Imports VELRELIA.LecteurCheque
Imports cTS_Outillage_Caisse
Imports Infragistics.Win


Partial Public Class TS_Encaissement
    Inherits System.Windows.Forms.UserControl

#Region " Fonctions Utilisées par 'Load' ou 'Initialisation' "

#Region " Accès Base de données "

    ''' <summary>
    ''' Fills ListCompte with accounts whose allocation code starts with 4. Each item has Compte_Id
    ''' as its value and "label - allocation code" as its display text, sorted by allocation code.
    ''' </summary>
    Private Sub SelectListeCompte()
        Dim sSQL As String
        Windows.Forms.Cursor.Current = Curseur(Affichage.Curseurs.Attendre)

        sSQL = " SELECT DISTINCT TSC_Compte.Compte_Id, "
        ' The allocation code is appended to the label so that accounts sharing a label can still
        ' be told apart in the drop-down.
        sSQL &= vbTab & "(TSC_Compte.Compte_Lib || ' - ' || TSC_Compte.Compte_Cpt_Affect) AS Lib, "
        sSQL &= vbTab & "TSC_Compte.Compte_Cpt_Affect "

        sSQL &= "FROM TSC_Compte "

        'Charger seulement les comptes 4*
        sSQL &= vbTab & "LEFT JOIN TSC_CptAffect ON TSC_Compte.Compte_Id = TSC_CptAffect.Compte_Id "
        ' The LEFT JOIN can return one row per allocation of the same account, which is why the
        ' SELECT uses DISTINCT.
        sSQL &= "WHERE TSC_Compte.Compte_Cpt_Affect LIKE '4%' "
        ' Debt mode only offers accounts tied to application 11. Every other mode only offers
        ' accounts with no application.
        If _TypeEncaissement = Journal.TypeEncaiss.CreanceCLT Then
            sSQL &= vbTab & "AND TSC_Compte.Appli_Id = " & 11
        Else
            sSQL &= vbTab & "AND TSC_Compte.Appli_Id IS Null "
        End If

        ' sFiltreCompte is pasted as-is inside IN (...), so it must already be a comma-separated
        ' list of valid SQL values. When it is set, rows without a matching allocation are
        ' dropped, so the LEFT JOIN then acts like an inner join.
        If sFiltreCompte <> "" Then
            sSQL &= vbTab & "AND TSC_CptAffect.CptAffect_Application IN (" & sFiltreCompte & " )"
        End If

        sSQL &= "   AND EXISTS (SELECT TSC_CompteEtab.Etab_Id "
        sSQL &= "               FROM TSC_CompteEtab "
        sSQL &= "               WHERE TSC_CompteEtab.Compte_Id = TSC_Compte.Compte_Id "

        ' With an establishment set, the account must be linked to that one establishment.
        ' Otherwise it may be linked to any establishment in the list Autorisation.GetListEtab
        ' returns.
        If _Etab_Id <> Nothing Then
            sSQL &= "               AND TSC_CompteEtab.Etab_Id = " & _Etab_Id
        Else
            sSQL &= "               AND TSC_CompteEtab.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        End If
        sSQL &= "              ) "

        sSQL &= " ORDER BY TSC_Compte.Compte_Cpt_Affect "

        ListCompte = [Global].Controls.RempliValueList(sSQL, "Compte_Id", "Lib")
        Windows.Forms.Cursor.Current = Curseur(Affichage.Curseurs.Defaut)
    End Sub

#End Region

#Region " Grille "

    ''' <summary>
    ''' Gives the grid an empty, all-text schema before any data exists, then applies the grid
    ''' layout. ModifGridSaisieEncaiss runs after the DataSource is bound so that the columns it
    ''' works on already exist.
    ''' </summary>
    Private Sub InitGridSaisieEncaiss()

        Dim dtTmp As New DataTable
        With dtTmp
            .Columns.Add("journal_id", GetType(String))
            .Columns.Add("jet_Id", GetType(String))
            .Columns.Add("hote_Id", GetType(String))
            .Columns.Add("encaisseur", GetType(String))
            .Columns.Add("hote_elecom", GetType(String))
            .Columns.Add("compte_id", GetType(String))

            ' These two columns exist only in debt mode. AjouteHoteCreances and
            ' RetablirMontantDejaEncaisse write to them, so they rely on this mode being set
            ' before the grid is built.
            If _TypeEncaissement = Journal.TypeEncaiss.CreanceCLT Then '109
                .Columns.Add("creance_id", GetType(String))
                .Columns.Add("comptecreance", GetType(String))
            End If
            .Columns.Add("journal_solde_avant", GetType(String))
            .Columns.Add("journal_mnt_credit", GetType(String))
            .Columns.Add("journal_solde_apres", GetType(String))

        End With
        grdSaisieEncaiss.DataSource = dtTmp
        ModifGridSaisieEncaiss()

    End Sub

#End Region

#Region " Compte "

    ''' <summary>
    ''' Picks a default account in the first grid row from the payer type in _HoteElecom. It then
    ''' moves the cursor to that row's credit amount so the user can type straight away.
    ''' </summary>
    Private Sub InitCompte()

        'Sélectionne un compte par défaut pour le certif CPNRT9PC65 - Comptes Provisoires
        'Comptes de type 414000-441016-652930-662142 si trouvé, 1er compte d'encaissement si pas trouvé
        Dim CptAffect_App As Integer

        ' Each payer type maps to one fixed allocation code. Any other type leaves the account
        ' cell untouched and the method returns immediately.
        Select Case _HoteElecom
            Case TypeHote.CMU
                CptAffect_App = CInt(CompteAffecte.CMU_414000)
            Case TypeHote.Mutuelle
                CptAffect_App = CInt(CompteAffecte.Mutuelle_441016)
            Case TypeHote.Organisme
                CptAffect_App = CInt(CompteAffecte.Organisme_652930)
            Case TypeHote.Secu
                CptAffect_App = CInt(CompteAffecte.Secu_662142)
            Case Else
                Exit Sub
        End Select

        Dim ds As DataSet
        Dim sSQL As String
        sSQL = " SELECT TSC_CptAffect.Compte_Id"
        sSQL &= " FROM TSC_CptAffect"
        sSQL &= " INNER JOIN TSC_Compte ON TSC_CptAffect.Compte_Id = TSC_Compte.Compte_Id"
        sSQL &= " WHERE CptAffect_Application = " & CptAffect_App
        sSQL &= " AND Etab_Id = " & _Etab_Id
        sSQL &= " AND Compte_Cpt_Affect LIKE '4%'"
        ds = Nothing
        If Not BDD.ExecuteSelect(sSQL, "Compte", ds) Then
            MessageBox.Show(BDD.ErrorMessage, ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' Only the first matching account is used. For example, if the query returns accounts 12
        ' and 15, only 12 is looked up in the grid list.
        If ds.Tables("Compte").Rows.Count > 0 Then
            Try
                Dim Compte_Id As Integer = ds.Tables("Compte").Rows(0)(0)
                ' The fallback account is looked up with the _CptAffect_Application field, not
                ' with the CptAffect_App value chosen above.
                Dim Compte_Id_CptDefaut As Integer = Data.GetDefaultCompte(_Etab_Id,
                                                           _CptAffect_Application,
                                                           CompteTypeAffect.Encaissement)

                'Cherche la présence du compte dans la liste des comptes de la grille
                Dim ValueList As ValueList
                ' Assumes the grid already has a row 0 and that the account column's value list is
                ' loaded. If either is missing, the exception is swallowed by the empty Catch
                ' below.
                ValueList = grdSaisieEncaiss.Rows(0).Cells("Compte_Id").Column.ValueList
                Dim ValueListItem As ValueListItem
                Dim bCptDefExiste As Boolean = False
                ' The loop stops at the account from the query. The fallback is only flagged if it
                ' appears in the list before that account, and it is only used when the query's
                ' account is absent.
                For Each ValueListItem In ValueList.ValueListItems
                    If ValueListItem.DataValue = Compte_Id Then
                        grdSaisieEncaiss.Rows(0).Cells("Compte_Id").Value = Compte_Id
                        Exit For
                    ElseIf ValueListItem.DataValue = Compte_Id_CptDefaut Then
                        'Mémoriser la valeur par défaut si la valeur saisie n'est pas disponible
                        bCptDefExiste = True
                    End If
                Next

                'Si rien n'est chargé et si le compte par défaut est dans la liste, le charger
                If grdSaisieEncaiss.Rows(0).Cells("Compte_Id").Text.Equals(String.Empty) Then
                    ' The fallback is applied only if the cell is still empty. An account already
                    ' present in the cell, or the one just found, is kept.
                    If bCptDefExiste Then
                        grdSaisieEncaiss.Rows(0).Cells("Compte_Id").Value = Compte_Id_CptDefaut
                    End If
                End If

                'Affecter le compte sélectionné par défaut à la variable de compte
                _CompteId = grdSaisieEncaiss.Rows(0).Cells("Compte_Id").Value
                'Ne pas sélectionner le compte, mais la cellule suivante qui correspond au montant
                grdSaisieEncaiss.Rows(0).Cells("Journal_Mnt_Credit").Activate()
                ' Activating the cell alone does not open the editor. Entering edit mode first is
                ' what allows SelectAll to highlight the existing amount.
                grdSaisieEncaiss.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode)
                grdSaisieEncaiss.Rows(0).Cells("Journal_Mnt_Credit").SelectAll()

            Catch
            End Try
        End If
    End Sub

#End Region

#End Region

#Region " Fonctions de sélections "

    ''' <summary>
    ''' Reopens an existing entry. The first query fills the header controls from journal
    ''' _JournalId. The second fills the grid with the other lines of the same piece that belong to
    ''' the same payer.
    ''' </summary>
    Private Sub SelectEncaiss()
        Dim ds As DataSet
        Dim sSQL As String
        Windows.Forms.Cursor.Current = Curseur(Affichage.Curseurs.Attendre)

        'Pour sélectionner les informations se trouvant dans la table Encaissement pour allimenter l'encaissement unique
        sSQL = "  SELECT" & vbTab & "Journal_Mnt_Debit,"

        sSQL &= vbTab & vbTab & vbTab & "Journal_Date_Heure_Action,"
        sSQL &= vbTab & vbTab & vbTab & "Journal_Detail,"
        sSQL &= vbTab & vbTab & vbTab & "Compte_Id,"

        sSQL &= vbTab & vbTab & vbTab & "TSC_JournalEncaiss.*,"
        sSQL &= vbTab & vbTab & vbTab & "Hote_Elenom,"
        sSQL &= vbTab & vbTab & vbTab & "Hote_Elepre,"
        sSQL &= vbTab & vbTab & vbTab & "HoteInfos_Erenom,"
        sSQL &= vbTab & vbTab & vbTab & "HoteInfos_Erepre,"
        sSQL &= vbTab & vbTab & vbTab & "HoteInfos_Erenom_Bis,"
        sSQL &= vbTab & vbTab & vbTab & "HoteInfos_Erepre_Bis"

        sSQL &= " FROM" & vbTab & vbTab & "TSC_Journal "

        'Sélectionner les informations se trouvant dans la net Encaissement
        sSQL &= " INNER JOIN TSC_JournalEncaiss ON TSC_Journal.Journal_Id = TSC_JournalEncaiss.Journal_Id"
        'Sélectionner les informations se trouvant dans la table Hote
        sSQL &= " LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id"
        'Sélectionner les informations se trouvant dans la table HoteInfos
        sSQL &= " LEFT JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id"
        sSQL &= " WHERE" & vbTab & vbTab & "TSC_Journal.Journal_Id = " & _JournalId & " "
        ds = New DataSet

        If Not BDD.ExecuteSelect(sSQL, "Encaiss", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Windows.Forms.Cursor.Current = Curseur(Affichage.Curseurs.Defaut)
            Exit Sub
        End If

        'Recherche la transaction dans la table Journal du dernier encaissement unique
        If ds.Tables(0).Rows.Count > 0 Then
            With ds.Tables(0).Rows(0)

                txtTotalEncaiss.Text = AmountToDecimal(.Item("Journal_Mnt_Debit"))
                lblTitreTotalArticleAVendre.Visible = False
                txtTotalArticleAVendre.Visible = False
                txtTotalArticleAVendre.Text = 0.ToString("0.00")
                dtDateHeureAction.Value = .Item("Journal_Date_Heure_Action")
                cboMoyPaiement.Value = .Item("Compte_Id")
                txtNumChq.Text = .Item("JournalEncaiss_Num_Chq")
                cboEtabPayeur.Text = .Item("JournalEncaiss_Etab_Payeur")
                cboLieuCompens.Text = .Item("JournalEncaiss_Lieu_Compens")
                cboTireur.Text = .Item("JournalEncaiss_Tireur")
                txtDetail.Text = .Item("Journal_Detail")
                ' Called after cboTireur.Text is set because the drawer lookup works from that
                ' text. The False argument is passed through unchanged.
                SelectTireur(False)

            End With
        Else
            lblTitreTotalArticleAVendre.Visible = False
            txtTotalArticleAVendre.Visible = False
            txtTotalArticleAVendre.Text = 0.ToString("0.00")
            cboMoyPaiement.Value = ""
            txtNumChq.Text = ""
            cboEtabPayeur.Text = ""
            cboLieuCompens.Text = ""
            cboTireur.Text = ""
            txtDetail.Text = ""
        End If

        'Chercher la liste des tiers si en mode encaissement unique OU en cashpower si n'appartient à aucune facturette
        sSQL = "SELECT DISTINCT TSC_Journal.Journal_Id, TSC_Journal.Jet_Id, TSC_Journal.Hote_Id, "
        ' Lines with no payer are labelled with the cash-journal number from TSF_Jet. Otherwise
        ' the label is the payer's surname and first name.
        sSQL &= " CASE TSC_Journal.Hote_Id Is Null "
        sSQL &= "      WHEN True THEN 'CJ n°' || Jet_CJ::text "
        sSQL &= "      WHEN False THEN Hote_EleNom || ' ' || Hote_ElePre "
        sSQL &= " End AS Encaisseur, Hote_Elecom, "
        sSQL &= " TSC_Journal.Compte_Id, "

        If _TypeEncaissement = Journal.TypeEncaiss.CreanceCLT Then
            sSQL &= " ELRETRA_Creance.Creance_Id,"
            ' For a debt in litigation, the establishment's litigation account replaces the debt's
            ' own account. AjouteHoteCreances uses the same rule.
            sSQL &= " CASE Creance_Contentieux WHEN True THEN EtabConfig_CompteContentieux WHEN False THEN ELRETRA_Creance.Compte_Id END As CompteCreance, "
        End If

        ' Amounts are cast to text to match the string columns of the grid schema. A missing
        ' balance counts as 0, so a balance of NULL with a credit of 25 gives 25 after.
        sSQL &= " CAST(COALESCE(Journal_Solde_Avant,0) AS varchar) As Journal_Solde_Avant, CAST(Journal_Mnt_Credit AS varchar) As Journal_Mnt_Credit, CAST((COALESCE(Journal_Solde_Avant,0) + Journal_Mnt_Credit) AS varchar) AS Journal_Solde_Apres "
        sSQL &= "FROM TSC_Journal "

        ' These are inner joins, so in debt mode any journal line not linked to a debt is left out
        ' of the grid.
        If _TypeEncaissement = Journal.TypeEncaiss.CreanceCLT Then
            sSQL &= " INNER JOIN TSC_JournalCreance ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id "
            sSQL &= " INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = TSC_JournalCreance.Creance_Id "
            sSQL &= " INNER JOIN ELRETRA_EtabConfig ON ELRETRA_Creance.Etab_Id = ELRETRA_EtabConfig.Etab_Id "
        End If

        sSQL &= "LEFT JOIN TSF_Jet ON TSF_Jet.Jet_Id = TSC_Journal.Jet_Id "
        sSQL &= "LEFT JOIN TSF_Hote ON TSF_Hote.Hote_Id = TSC_Journal.Hote_Id "
        sSQL &= "LEFT JOIN TSC_JournalEncaiss ON TSC_JournalEncaiss.Journal_Id = TSC_Journal.Journal_Id "
        sSQL &= "WHERE Journal_Piece = " & _JournalPiece & " "
        'Retrait de la clause pour le mode facture pour le CPNRT2PC49 - Tiers non visible dans saisie encaissement facturette
        sSQL &= "  AND JournalEncaiss_Id Is Null "
        sSQL &= "  AND ( "
        ' A line is kept if it shares the cash-journal entry or the payer of the reopened entry.
        ' Either match is enough.
        sSQL &= "       TSC_Journal.Jet_Id = (SELECT J.Jet_Id FROM TSC_Journal AS J WHERE Journal_Id = " & _JournalId & ")"
        sSQL &= "       OR"
        sSQL &= "       TSC_Journal.Hote_Id = (SELECT J.Hote_Id FROM TSC_Journal AS J WHERE Journal_Id = " & _JournalId & ")"
        sSQL &= "       ) "

        If _TypeEncaissement = Journal.TypeEncaiss.CreanceCLT Then '109
            sSQL &= " ORDER BY ELRETRA_Creance.Creance_Id "
        End If

        With grdSaisieEncaiss
            .BeginUpdate()
            ' If the fill fails, the cursor is reset and the method returns before the layout and
            ' filtering steps.
            If Not .RempliGrid(sSQL, True, False, False, False) Then
                Windows.Forms.Cursor.Current = Curseur(Affichage.Curseurs.Defaut)
                Exit Sub
            End If
            ModifGridSaisieEncaiss()
            .EndUpdate()
            ' The "all debts" checkbox stays hidden when an existing entry is reopened.
            ' AjouteHoteCreances shows it when a payer's debts are added.
            chkToutesLesCreances.Visible = False
            FiltrerCreances()
        End With

        Windows.Forms.Cursor.Current = Curseur(Affichage.Curseurs.Defaut)
    End Sub

#End Region

#Region " Fonctions permettant de saisir un nouvel Encaissement "

    ''' <summary>
    ''' Completes the grid's last row with the chosen payer's name and commune, starting its balance
    ''' at 0.00. It returns silently if the lookup fails or the payer does not exist.
    ''' </summary>
    Private Sub AjouteHote(ByVal newHote_Id As Integer)
        Dim dsEncaisseur As New DataSet
        Dim sql As String
        Dim row As UltraWinGrid.UltraGridRow

        'Plusieurs encaissements
        sql = "SELECT (Hote_EleNom || ' ' || Hote_ElePre) As NomPrenom, Hote_Elecom FROM TSF_Hote WHERE Hote_Id = " & newHote_Id
        If Not BDD.ExecuteSelect(sql, "NomPrenom", dsEncaisseur) Then Exit Sub
        If dsEncaisseur.Tables("NomPrenom").Rows.Count = 0 Then Exit Sub

        ' Writes into the last row, so a row must already exist. This is usually the blank row
        ' added after the previous payer.
        row = grdSaisieEncaiss.Rows(grdSaisieEncaiss.Rows.Count - 1)
        row.Cells("Hote_Id").Value = newHote_Id
        row.Cells("Encaisseur").Value = dsEncaisseur.Tables("NomPrenom").Rows(0).Item("NomPrenom")
        row.Cells("Hote_Elecom").Value = dsEncaisseur.Tables("NomPrenom").Rows(0).Item("Hote_Elecom")
        row.Cells("Journal_Solde_Avant").Value = 0.ToString("0.00")
        ' The balances are recalculated only when an establishment is set. Otherwise they stay at
        ' the 0.00 written above.
        If _Etab_Id <> Nothing Then
            CalculSoldeAvant()
            CalculSoldeApres()
        End If

        ' Invoice mode appends a fresh blank row so that the next payer can be added to the same
        ' receipt.
        If _TypeEncaissement = Journal.TypeEncaiss.Facture Then
            grdSaisieEncaiss.Bands(0).AddNew()
        End If
        grdSaisieEncaiss.CellFocus(row.Index, "Journal_Mnt_Credit")
        ' Marks the receipt as split between several payers.
        bEncaissementPartage = True

    End Sub

    ''' <summary>
    ''' Adds one grid row per debt of the payer. Each row has its account, its current balance, a
    ''' zero credit, and a balance after equal to the balance before.
    ''' </summary>
    Private Sub AjouteHoteCreances(ByVal newHote_Id As Integer, ByVal newEncaiss As Boolean)
        Dim dsEncaisseur As New DataSet
        Dim sSQL As String
        Dim row As UltraWinGrid.UltraGridRow
        Dim aRow As UltraWinGrid.UltraGridRow
        Dim aDatarow As DataRow
        Dim soldeavant As Integer

        ' A payer already present in the grid is not added again. This prevents duplicate debt
        ' rows.
        For Each aRow In grdSaisieEncaiss.Rows
            If aRow.Cells("Hote_Id").Value = newHote_Id Then Exit Sub
        Next

        sSQL = "  SELECT Hote_EleNom || ' ' || Hote_ElePre AS Encaisseur, TSF_Hote.Hote_Elecom, "
        sSQL &= "   CASE Creance_Contentieux WHEN True THEN EtabConfig_CompteContentieux WHEN False THEN ELRETRA_Creance.Compte_Id END AS Compte_Id, "
        sSQL &= "   ELRETRA_Creance.Creance_Id"
        sSQL &= " FROM ELRETRA_Creance "
        sSQL &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = ELRETRA_Creance.Hote_Id "
        sSQL &= "   INNER JOIN ELRETRA_EtabConfig ON ELRETRA_EtabConfig.Etab_Id = ELRETRA_Creance.Etab_Id "
        sSQL &= " WHERE ELRETRA_Creance.Hote_Id = " & newHote_Id

        If Not BDD.ExecuteSelect(sSQL, "HoteCreances", dsEncaisseur) Then
            MessageBox.Show(BDD.ErrorMessage, Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If dsEncaisseur.Tables("HoteCreances").Rows.Count = 0 Then Exit Sub

        For Each aDatarow In dsEncaisseur.Tables("HoteCreances").Rows
            grdSaisieEncaiss.Bands(0).AddNew()
            row = grdSaisieEncaiss.Rows(grdSaisieEncaiss.Rows.Count - 1)
            row.Cells("Hote_Id").Value = newHote_Id
            row.Cells("Encaisseur").Value = aDatarow("Encaisseur")
            row.Cells("Hote_Elecom").Value = aDatarow("Hote_Elecom")
            row.Cells("Compte_Id").Value = aDatarow("Compte_Id")
            row.Cells("CompteCreance").Value = aDatarow("Compte_Id")
            row.Cells("Creance_Id").Value = aDatarow("Creance_Id")
            ' Reset before each call so that one debt's balance cannot carry over to the next. For
            ' example, a balance of 4500 returned as an integer is written through
            ' AmountToDecimal.
            soldeavant = 0
            ELRETRA.GetSoldeCreance(row.Cells("Creance_Id").Value, soldeavant)
            row.Cells("Journal_Solde_Avant").Value = AmountToDecimal(soldeavant)
            row.Cells("Journal_Mnt_Credit").Value = 0.ToString("0.00")
            row.Cells("Journal_Solde_Apres").Value = row.Cells("Journal_Solde_Avant").Value
        Next
        If _Etab_Id <> Nothing Then
            CalculSoldeAvant()
            CalculSoldeApres()
        End If
        ' A payer added to a new receipt does not make it a split receipt. Only additions to an
        ' existing one set the flag.
        If Not newEncaiss Then bEncaissementPartage = True
        chkToutesLesCreances.Visible = True
        FiltrerCreances()
    End Sub

#End Region

#Region " Remise à zéro des montants en débit à chaque réouverture du module sur le poste "

    ''' <summary>
    ''' Used when the module is reopened. It subtracts what the piece has already collected for each
    ''' debt from that debt's balance before and shows that total as the credit. It returns True
    ''' only if the query ran.
    ''' </summary>
    Private Function RetablirMontantDejaEncaisse(ByVal JournalPiece As Integer) As Boolean
        Dim bCalculOk As Boolean = False 'Remis à True si 'ok'

        Dim ds As DataSet
        ds = New DataSet
        Dim sSQL As String
        ' Totals every credit already recorded under this piece, grouped by debt. For example, two
        ' earlier entries of 10.00 and 20.00 on one debt give 30.00.
        sSQL = "  SELECT Creance_Id, SUM(Journal_Mnt_Credit) AS TotalDejaEncaisse "
        sSQL &= " FROM TSC_Journal "
        sSQL &= "   INNER JOIN TSC_JournalCreance ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id "
        sSQL &= " WHERE Journal_Piece = " & JournalPiece
        sSQL &= " GROUP BY Creance_Id "

        If Not BDD.ExecuteSelect(sSQL, "MontantDejaEncaisse", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Else
            Dim drRow As DataRow
            Dim grRow As UltraWinGrid.UltraGridRow
            For Each drRow In ds.Tables(0).Rows
                For Each grRow In grdSaisieEncaiss.Rows
                    ' Every grid row carrying the same debt is updated. With a balance before of
                    ' 100.00 and 30.00 already collected, the row shows 70.00 before and 30.00
                    ' credit. The balance-after column is not changed here.
                    If drRow("Creance_Id") = grRow.Cells("Creance_Id").Value Then
                        ' The cell holds text, so the subtraction relies on Visual Basic
                        ' converting that text to a number.
                        grRow.Cells("journal_solde_avant").Value = grRow.Cells("journal_solde_avant").Value - Convert.AmountToDecimal(drRow("TotalDejaEncaisse"))
                        grRow.Cells("journal_mnt_credit").Value = Convert.AmountToDecimal(drRow("TotalDejaEncaisse"))
                    End If
                Next
            Next
            ' Filtering runs only after a successful update. On a database error the message is
            ' shown and the grid is left as it was.
            FiltrerCreances()
            bCalculOk = True
        End If
        Return bCalculOk
    End Function

#End Region

End Class
