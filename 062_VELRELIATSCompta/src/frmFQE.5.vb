' Lists the receipt journal lines that can go into an FQE and sets up the Edition tab that drives
' that listing. ChargeTabPageEdition applies access rights, fills the selection controls and reads
' the saved selection from an XML file. SelectEncaiss builds the columns and joins, adds the WHERE
' clause from RequeteWhereEdition, fills grdEncaiss and hands the grid to ModifGridEncaiss for
' captions, widths and amount conversion. SelectDateAncienEncaiss looks for the oldest receipt
' that has no FQE and shows it in a label. The _ELRETRA flag changes the rights, the XML file and
' the creance-based filters, so the two modes split the same journal between them.
Option Strict Off
Option Explicit On

Imports VELRELIA.Forms
Imports VELRELIA.Global
Imports VELRELIA.Edition
Imports VELRELIA.Affichage
Imports VELRELIA.ControlsLook
Imports System.Text
Imports VELRELIA.Conversion
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinChart
Imports System.Resources

Partial Public Class frmFQE
    Inherits VELRELIA.Forms.FormTS

#Region "Chargement des éléments de la TabPage Edition"

    ''' <summary>
    ''' The XML selection is read only after the period, payment grid, establishment combo and
    ''' account list have been set up. The ValueChanged handler on tsPeriodeEdition is attached
    ''' last, so InitPeriode and ReadSelect change the period without running
    ''' tsPeriodeEdition_ValueChanged.
    ''' </summary>
    Private Sub ChargeTabPageEdition()
        Dim objEditXML As XMLEdit

        ' Accès à tous les controles
        Global.VELRELIA.Global.Autorisation.AccesTab(Droit.Edition_FQE_Definitif, tabFQE.Tabs("Edition"))
        ' The FQE number spinner is governed by Action_Definitif_FQE, the same right that governs
        ' cmdEditerRTFVisa.
        Global.VELRELIA.Global.Autorisation.AccesControl(Droit.Action_Definitif_FQE, Me.spnNumFqe)
        Me.cmdEditerRTFVisa.AccesBoutons(Droit.Action_Definitif_FQE)
        Me.cmdEditionDefinitive.AccesBoutons(Droit.Edition_FQE_Definitif)
        ' In ELRETRA mode the buttons are given the ELRETRA rights after the normal ones.
        If Me._ELRETRA Then
            Me.cmdEditerRTFVisa.AccesBoutons(Droit.Action_Definitif_FQE_ELRETRA)
            Me.cmdEditionDefinitive.AccesBoutons(Droit.Edition_FQE_Definitif_ELRETRA)
        End If

        ' Instanciation du formulaire de visualisation générique
        Me.fEditeurRTF = New frmEditeurRTF

        ' Initialisation des périodes de dates
        Me.tsPeriodeEdition.InitPeriode(0)

        ' Initialisation du contrôle des moyens de paiement
        Me.grdModePaiement.Charger(TS_SelectGrid.TypeGrille.MoyPaiement)

        ' Initialisation de l'établissement
        If Autorisation.HasAccessAllEtab() Then
            ' The query builders treat a cboEtab value of 0 as every establishment in
            ' Autorisation.GetListEtab, so the combo offers that choice only to users who hold
            ' all-establishment access.
            cboEtab.InitTous()
        Else
            cboEtab.Init()
        End If

        ' Instanciation des imprimantes OEM
        SelectPrinter.Charger()

        ' Selection des comptes
        Me.SelectListeCompte()

        ' Chargement des paramètres du formulaire à partir du fichier XML de paramétrage
        objEditXML = New XMLEdit(FilterDir & "\" & IIf(Me._ELRETRA, VELRELIA.Edition.ELRETRA.FQE, VELRELIA.Edition.TS_Compta.FQE))
        objEditXML.ReadSelect(Me.grpSelectionEdition)

        ' On n'affiche pas les pièces déjà validées
        Me.chkToutesPiecesMemeDejaValidees.Checked = False

        ' Charge le numéro de FQE
        Me.SelectVisaNumFQE()

        ' Evènements des controles
        AddHandler Me.tsPeriodeEdition.ValueChanged, AddressOf Me.tsPeriodeEdition_ValueChanged
    End Sub

    ''' <summary>
    ''' Takes the earliest Journal_Date_Heure_Action among receipt lines with no Fqe_Id in the
    ''' chosen establishments and shows it in lblDateAncienEncaiss. Both labels are hidden when no
    ''' such line exists. There is no period bound, so the date can fall before the edition period.
    ''' </summary>
    Private Sub SelectDateAncienEncaiss()

        Dim myDs As DataSet
        Dim dsExistJournalCreance As New DataSet
        Dim sbSql As String

        Cursor.Current = Curseur(Curseurs.Sablier)

        ' VERIFIE SI LA TABLE DES CREANCES CONTIENT DES LIGNES (CE QUI CHANGE LA CONDITION SUR LES PIECES)
        If Not BDD.ExecuteSelect("SELECT JournalCreance_Id FROM TSC_JournalCreance LIMIT 1", "JournalCreance", dsExistJournalCreance) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        sbSql = "SELECT MIN(TSC_Journal.Journal_Date_Heure_Action) AS DateEncaiss "
        sbSql = sbSql & "FROM TSC_Journal "
        sbSql = sbSql & "	INNER JOIN TSC_Compte ON TSC_Journal.Compte_Id = TSC_Compte.Compte_Id "
        sbSql = sbSql & "	LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        sbSql = sbSql & "	LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id "
        sbSql = sbSql & "	LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "
        ' These are the same five receipt acts that RequeteWhereEdition filters on.
        sbSql = sbSql & "	WHERE (TSC_Journal.Journal_Acte = " & Journal.Encaiss_Reglement & " "
        sbSql = sbSql & "		OR TSC_Journal.Journal_Acte = " & Journal.Encaiss_Facture & " "
        sbSql = sbSql & "		OR TSC_Journal.Journal_Acte = " & Journal.Encaiss_Ajustement & " "
        sbSql = sbSql & "		OR TSC_Journal.Journal_Acte = " & Journal.Encaiss_Acompte & " "
        sbSql = sbSql & "		OR TSC_Journal.Journal_Acte = " & Journal.Encaiss_Acompte_Reps & ") "
        sbSql = sbSql & "	AND TSC_Journal.Fqe_Id IS Null "
        ' A line matches on its host's establishment or on its card distributor's establishment.
        ' Both tables are LEFT JOINed, so either side may be NULL.
        If Me.cboEtab.Value <> 0 Then
            sbSql = sbSql & "	AND (TSF_Hote.Etab_Id = " & Me.cboEtab.Value & " "
            sbSql = sbSql & "		OR TSF_JetDistrib.Etab_Id = " & Me.cboEtab.Value & ") "
        Else
            sbSql = sbSql & "	AND (TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
            sbSql = sbSql & "		OR TSF_JetDistrib.Etab_Id IN (" & Autorisation.GetListEtab() & ") ) "
        End If

        ' The creance condition keeps only pieces with a creance line in ELRETRA mode and drops
        ' them in normal mode. When the probe found no rows, the IN subquery is empty, so normal
        ' mode's NOT IN keeps every line and ELRETRA mode's IN keeps none. Otherwise a correlated
        ' EXISTS on Journal_Piece is used. For example, in normal mode, if one line of piece 42 is
        ' in TSC_JournalCreance, every line of piece 42 is left out of the MIN.
        If dsExistJournalCreance.Tables(0).Rows.Count = 0 Then
            sbSql = sbSql & " AND TSC_Journal.Journal_Piece " & IIf(Me._ELRETRA, "", "NOT") & " IN (SELECT J.Journal_Piece FROM TSC_Journal AS J INNER JOIN TSC_JournalCreance AS JC ON J.Journal_Id = JC.Journal_Id)"
        Else
            sbSql = sbSql & " AND " & IIf(Me._ELRETRA, "", "NOT") & " EXISTS (SELECT 1 FROM TSC_Journal AS J INNER JOIN TSC_JournalCreance AS JC ON J.Journal_Id = JC.Journal_Id WHERE JC.JournalCreance_Id IS NOT Null AND J.Journal_Piece = TSC_Journal.Journal_Piece)"
        End If

        myDs = New DataSet
        If Not BDD.ExecuteSelect(sbSql, "DateEncaiss", myDs) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf IsDBNull(myDs.Tables(0).Rows(0).Item("DateEncaiss")) Then
            Me.lblTitreDateAncienEncaiss.Visible = False
            Me.lblDateAncienEncaiss.Visible = False
        Else
            Me.lblTitreDateAncienEncaiss.Visible = True
            Me.lblDateAncienEncaiss.Visible = True
            ' The date is shown in the current culture's short date format.
            Me.lblDateAncienEncaiss.Text = CDate(myDs.Tables(0).Rows(0).Item("DateEncaiss")).ToShortDateString
        End If

        Cursor.Current = Curseur(Curseurs.Normal)

    End Sub

    ''' <summary>
    ''' The grid is filled and reshaped between BeginUpdate and EndUpdate, so it redraws only once.
    ''' After loading, printing is always enabled, and definitive edition follows the checkbox and
    ''' the write rights.
    ''' </summary>
    Private Sub SelectEncaiss()

        Dim StrSql As String

        Cursor.Current = Curseur(Curseurs.Sablier)

        StrSql = "SELECT TSC_Journal.Journal_Id, TSC_Journal.Journal_Date_Heure_Action AS Journal_Date_Heure, "
        ' The account label joins the label and the assigned account number with SQL ||
        ' concatenation.
        StrSql += "	(TSC_Compte.Compte_Lib || ' - ' || TSC_Compte.Compte_Cpt_Affect) AS Compte_Lib, "
        StrSql += "	TSC_MoyPaiement.MoyPaiement_Abreviation, "
        StrSql += "	TSF_Hote.Hote_Elenom, TSF_Hote.Hote_Elepre, "
        StrSql += "	TSF_Division.Division_Divcod, "
        StrSql += "	TSF_Jet.Jet_Cj, TSC_JournalEncaiss.JournalEncaiss_Tireur, "
        StrSql += "	TSC_Journal.Journal_Piece, TSC_Journal.Journal_Mnt_Debit, TSC_Journal.Journal_Mnt_Credit, "
        StrSql += "	TSC_JournalEncaiss.JournalEncaiss_Etab_Payeur, TSC_JournalEncaiss.JournalEncaiss_Lieu_Compens, TSC_JournalEncaiss.JournalEncaiss_Num_Chq, TSC_JournalEncaiss.JournalEncaiss_Id "
        StrSql += "FROM TSC_Journal "
        ' The joins must keep the table names TSC_Journal, TSF_Hote, TSF_JetDistrib and, in
        ' ELRETRA mode, ELRETRA_Creance, because RequeteWhereEdition refers to their columns by
        ' those names.
        If Me._ELRETRA Then
            ' In ELRETRA mode this join must stay, because RequeteWhereEdition compares
            ' ELRETRA_Creance.Etab_Id for acts other than Reglement and Facture. Without the join that
            ' column does not exist and the query fails.
            StrSql += " LEFT JOIN (TSC_JournalCreance INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = TSC_JournalCreance.Creance_Id) ON TSC_Journal.Journal_Id = TSC_JournalCreance.Journal_Id "
        End If
        StrSql += "	LEFT JOIN TSC_JournalEncaiss ON TSC_Journal.Journal_Id = TSC_JournalEncaiss.Journal_Id "
        StrSql += "	INNER JOIN TSC_Compte ON TSC_Journal.Compte_Id = TSC_Compte.Compte_Id "
        StrSql += "	LEFT JOIN TSC_MoyPaiement ON TSC_Journal.Compte_Id = TSC_MoyPaiement.Compte_Id "
        StrSql += "	LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        StrSql += "	LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id "
        StrSql += "	LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "
        StrSql += "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        ' The returned text begins with WHERE, so it has to come right after the last join and
        ' before ORDER BY.
        StrSql += Me.RequeteWhereEdition(Me.chkToutesPiecesMemeDejaValidees.Checked)
        ' Sorting on Journal_Piece first keeps the lines of one piece next to each other.
        ' ModifGridEncaiss applies Pyjama on that same column.
        StrSql += "ORDER BY TSC_Journal.Journal_Piece, TSF_Hote.Hote_Elenom, TSF_Hote.Hote_Elepre, TSF_Jet.Jet_Cj, TSC_Journal.Journal_Mnt_Credit, TSC_Compte.Compte_Cpt_Affect "

        Me.grdEncaiss.BeginUpdate()
        Me.grdEncaiss.RempliGrid(StrSql, True, False, False, False)
        Me.ModifGridEncaiss()
        Me.grdEncaiss.EndUpdate()

        Me.cmdImprimer.Enabled = True

        If Me.chkToutesPiecesMemeDejaValidees.Checked Then
            ' When already validated pieces are shown, those lines already carry an FQE, so
            ' definitive edition stays disabled whatever the rights.
            Me.cmdEditionDefinitive.Enabled = False
        Else
            ' Reduces to the Edition_FQE_Definitif write right in normal mode and the
            ' Edition_FQE_Definitif_ELRETRA write right in ELRETRA mode. Only the right of the current
            ' mode is checked.
            Me.cmdEditionDefinitive.Enabled = (Me._ELRETRA OrElse Autorisation.TypeAcces(Droit.Edition_FQE_Definitif) = TypeAcces.Ecriture) AndAlso (Not Me._ELRETRA OrElse Autorisation.TypeAcces(Droit.Edition_FQE_Definitif_ELRETRA) = TypeAcces.Ecriture)
        End If

        Cursor.Current = Curseur(Curseurs.Normal)

    End Sub

    ''' <summary>
    ''' Returns a clause that starts with WHERE and has no ORDER BY. It uses the caller's table
    ''' names, so it only works after the FROM built in SelectEncaiss. Passing True removes every
    ''' Fqe_Id IS Null test, including the one inside the account filter, so pieces that are already
    ''' validated are listed too.
    ''' </summary>
    Private Function RequeteWhereEdition(ByVal bInclurePiecesDejaValidees As Boolean) As String

        Dim StrSql As String

#Region " Condition sur la période "
        ' The period is half-open: the end bound is midnight after DateFin with a strict
        ' less-than, so a line at 23:59 on DateFin is kept. The dates become SQL literals through
        ' Convert.ToDateBDD applied to their ToString text.
        StrSql = "WHERE TSC_Journal.Journal_Date_Heure_Action >= " & Convert.ToDateBDD(Me.tsPeriodeEdition.DateDebut.ToString) & " "
        StrSql = StrSql & "	AND TSC_Journal.Journal_Date_Heure_Action < " & Convert.ToDateBDD(Me.tsPeriodeEdition.DateFin.AddDays(1).ToString) & " "
        StrSql = StrSql & "	AND (TSC_Journal.Journal_Acte = " & Journal.Encaiss_Reglement & " "
        StrSql = StrSql & "		OR TSC_Journal.Journal_Acte = " & Journal.Encaiss_Facture & " "
        StrSql = StrSql & "		OR TSC_Journal.Journal_Acte = " & Journal.Encaiss_Ajustement & " "
        StrSql = StrSql & "		OR TSC_Journal.Journal_Acte = " & Journal.Encaiss_Acompte & " "
        StrSql = StrSql & "		OR TSC_Journal.Journal_Acte = " & Journal.Encaiss_Acompte_Reps & ") "
        ' By default only lines not yet attached to an FQE are listed.
        If Not bInclurePiecesDejaValidees Then
            StrSql += " AND TSC_Journal.Fqe_Id IS Null "
        End If
        StrSql = StrSql & "	AND EXISTS "
        StrSql = StrSql & "		(SELECT 1 "
        StrSql = StrSql & "		FROM TSC_Journal "
        StrSql = StrSql & "			LEFT JOIN TSC_JournalEncaiss ON TSC_Journal.Journal_Id = TSC_JournalEncaiss.Journal_Id "
        StrSql = StrSql & "		WHERE TSC_Journal.Journal_Piece = TSC_Journal.Journal_Piece "
        If Not bInclurePiecesDejaValidees Then
            StrSql = StrSql & "     AND TSC_Journal.Fqe_Id IS Null "
        End If
        StrSql = StrSql & "       ) "

        ' In ELRETRA mode the establishment comes from the creance, not from the host. For Reglement
        ' and Facture the subquery takes the lowest Etab_Id among the creances of the piece. If a
        ' piece has no creance, the subquery yields NULL and the row is dropped.
        If Me._ELRETRA Then
            StrSql = StrSql & "	AND ("
            StrSql = StrSql & "        ( "
            StrSql = StrSql & "          TSC_Journal.Journal_Acte NOT IN (" & Journal.Encaiss_Reglement & ", " & Journal.Encaiss_Facture & " )"
            StrSql = StrSql & "        AND "
            ' A value of 0 is replaced by the comma-separated list from GetListEtab, the same rule
            ' used in SelectDateAncienEncaiss.
            If Me.cboEtab.Value <> 0 Then
                StrSql = StrSql & "	       ELRETRA_Creance.Etab_Id = " & Me.cboEtab.Value
            Else
                StrSql = StrSql & "	       ELRETRA_Creance.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
            End If
            StrSql = StrSql & "        ) "
            StrSql = StrSql & "		  OR "
            StrSql = StrSql & "        ( "
            StrSql = StrSql & "          TSC_Journal.Journal_Acte IN (" & Journal.Encaiss_Reglement & ", " & Journal.Encaiss_Facture & ") "
            StrSql = StrSql & "        AND "
            StrSql = StrSql & "          ( SELECT DISTINCT Cr_Encaiss.Etab_Id "
            StrSql = StrSql & "            FROM TSC_Journal AS J_ELRETRA "
            StrSql = StrSql & "              INNER JOIN TSC_JournalCreance AS JC_ELRETRA ON JC_ELRETRA.Journal_Id = J_ELRETRA.Journal_Id "
            StrSql = StrSql & "              INNER JOIN ELRETRA_Creance AS Cr_Encaiss ON JC_ELRETRA.Creance_Id = Cr_Encaiss.Creance_Id "
            StrSql = StrSql & "            WHERE J_ELRETRA.Journal_Piece = TSC_Journal.Journal_Piece "
            StrSql = StrSql & "			       ORDER BY Cr_Encaiss.Etab_Id"
            StrSql = StrSql & "			       LIMIT 1"
            StrSql = StrSql & "          )"
            If Me.cboEtab.Value <> 0 Then
                StrSql = StrSql & "	        = " & Me.cboEtab.Value
            Else
                StrSql = StrSql & "	        IN (" & Autorisation.GetListEtab() & ") "
            End If
            StrSql = StrSql & "        ) "
            StrSql = StrSql & "     ) "

        Else
            ' Normal mode filters on the host or card distributor establishment, as
            ' SelectDateAncienEncaiss does, so the oldest-date label and the listing agree on
            ' establishments.
            If Me.cboEtab.Value <> 0 Then
                StrSql = StrSql & "	AND (TSF_Hote.Etab_Id = " & Me.cboEtab.Value & " "
                StrSql = StrSql & "		OR TSF_JetDistrib.Etab_Id = " & Me.cboEtab.Value & ") "
            Else
                StrSql = StrSql & "	AND (TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
                StrSql = StrSql & "		OR TSF_JetDistrib.Etab_Id IN (" & Autorisation.GetListEtab() & ") ) "
            End If
        End If

        ' Reglement and Facture lines are judged by their whole piece: a creance line on any
        ' journal line with the same Journal_Piece counts. Other acts are judged by their own
        ' Journal_Id. Normal mode excludes these receipts and ELRETRA mode requires them, so both
        ' screens split the same journal between them.
        StrSql = StrSql & "	AND ("
        StrSql = StrSql & "        ( "
        StrSql = StrSql & "          TSC_Journal.Journal_Acte NOT IN (" & Journal.Encaiss_Reglement & ", " & Journal.Encaiss_Facture & " )"
        StrSql = StrSql & "        AND "
        StrSql = StrSql & "          " & IIf(Me._ELRETRA, "", "NOT") & " EXISTS (SELECT 1 FROM TSC_JournalCreance WHERE TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id)"
        StrSql = StrSql & "        ) "
        StrSql = StrSql & "		  OR "
        StrSql = StrSql & "        ( "
        StrSql = StrSql & "          TSC_Journal.Journal_Acte IN (" & Journal.Encaiss_Reglement & ", " & Journal.Encaiss_Facture & ") "
        StrSql = StrSql & "        AND "
        StrSql = StrSql & "          " & IIf(Me._ELRETRA, "", "NOT") & " EXISTS ( SELECT 1 FROM TSC_Journal AS J_ELRETRA INNER JOIN TSC_JournalCreance AS JC_ELRETRA ON JC_ELRETRA.Journal_Id = J_ELRETRA.Journal_Id WHERE TSC_Journal.Journal_Piece = J_ELRETRA.Journal_Piece )"
        StrSql = StrSql & "        ) "
        StrSql = StrSql & "     ) "

#End Region

#Region " Si sélection sur un moyen de pailement "

        ' --------------------------------------------------------------------
        ' Selection limitant au moyen de paiement
        ' --------------------------------------------------------------------
        If Me.grdModePaiement.Valeur <> "" Then
            StrSql = StrSql & "	AND TSC_Journal.Journal_Piece IN "
            StrSql = StrSql & "		(SELECT DISTINCT TSC_Journal.Journal_Piece "
            StrSql = StrSql & "		FROM TSC_Journal "
            StrSql = StrSql & "			INNER JOIN TSC_MoyPaiement ON TSC_Journal.Compte_Id = TSC_MoyPaiement.Compte_Id "
            StrSql = StrSql & "		WHERE TSC_MoyPaiement.MoyPaiement_Id IN (" & Me.grdModePaiement.Valeur & "))"
        End If
#End Region

#Region " Si sélection sur un compte "

        ' --------------------------------------------------------------------
        ' Selection limitant au compte
        ' --------------------------------------------------------------------
        If Me.cboCompte.Value <> 0 Then
            StrSql = StrSql & "	AND TSC_Journal.Journal_Piece IN "
            StrSql = StrSql & "		(SELECT DISTINCT TSC_Journal.Journal_Piece "
            StrSql = StrSql & "		FROM TSC_Journal "
            StrSql = StrSql & "			LEFT JOIN TSC_JournalEncaiss ON TSC_Journal.Journal_Id = TSC_JournalEncaiss.Journal_Id "
            StrSql = StrSql & "		WHERE TSC_Journal.Journal_Date_Heure_Action >= " & Convert.ToDateBDD(Me.tsPeriodeEdition.DateDebut.ToString) & " "
            StrSql = StrSql & "	    AND TSC_Journal.Journal_Date_Heure_Action < " & Convert.ToDateBDD(Me.tsPeriodeEdition.DateFin.AddDays(1).ToString) & " "
            StrSql = StrSql & "	  AND (TSC_Journal.Journal_Acte = " & Journal.Encaiss_Reglement & " "
            StrSql = StrSql & "		  OR TSC_Journal.Journal_Acte = " & Journal.Encaiss_Facture & " "
            StrSql = StrSql & "		  OR TSC_Journal.Journal_Acte = " & Journal.Encaiss_Ajustement & " "
            StrSql = StrSql & "		  OR TSC_Journal.Journal_Acte = " & Journal.Encaiss_Acompte & " "
            StrSql = StrSql & "		  OR TSC_Journal.Journal_Acte = " & Journal.Encaiss_Acompte_Reps & ") "
            If Not bInclurePiecesDejaValidees Then
                StrSql += " AND TSC_Journal.Fqe_Id IS Null "
            End If
            StrSql = StrSql & "		AND TSC_Journal.Compte_Id = " & Me.cboCompte.Value & ") "
        End If
#End Region

        Return StrSql

    End Function

    ''' <summary>
    ''' Each caption is read from rmLibelle under the key form name, a dot, then the column key. The
    ''' keys are the column aliases from SelectEncaiss, such as Journal_Date_Heure, so renaming an
    ''' alias there breaks both the caption lookup and the Columns lookups below.
    ''' </summary>
    Private Sub ModifGridEncaiss()
        Dim myColumn As UltraGridColumn
        Dim i As Integer

        For Each myColumn In Me.grdEncaiss.Bands(0).Columns
            myColumn.Header.Caption = Me.rmLibelle.GetString(Me.Name & "." & myColumn.Key)
        Next

        Me.grdEncaiss.Bands(0).Columns("Journal_Id").Hidden = True
        Me.grdEncaiss.Bands(0).Columns("JournalEncaiss_Id").Hidden = True
        Me.grdEncaiss.Bands(0).Columns("MoyPaiement_Abreviation").Hidden = True
        ' The disposable card column is shown only when the UseCarteJetable parameter converts to
        ' True. Its width is still set below either way.
        Me.grdEncaiss.Bands(0).Columns("Jet_Cj").Hidden = Not CBool(ListParametre("UseCarteJetable").Parametre_Valeur)
        Me.grdEncaiss.Bands(0).Columns("Journal_Date_Heure").Width = 120
        Me.grdEncaiss.Bands(0).Columns("Compte_Lib").Width = 160
        Me.grdEncaiss.Bands(0).Columns("Hote_Elenom").Width = 140
        Me.grdEncaiss.Bands(0).Columns("Hote_Elepre").Width = 140
        Me.grdEncaiss.Bands(0).Columns("Jet_Cj").Width = 70
        Me.grdEncaiss.Bands(0).Columns("JournalEncaiss_Tireur").Width = 120
        Me.grdEncaiss.Bands(0).Columns("Journal_Piece").Width = 55
        Me.grdEncaiss.Bands(0).Columns("Journal_Mnt_Debit").Width = 70
        Me.grdEncaiss.Bands(0).Columns("Journal_Mnt_Credit").Width = 70
        Me.grdEncaiss.Bands(0).Columns("JournalEncaiss_Etab_Payeur").Width = 130
        Me.grdEncaiss.Bands(0).Columns("JournalEncaiss_Lieu_Compens").Width = 120
        Me.grdEncaiss.Bands(0).Columns("JournalEncaiss_Num_Chq").Width = 120
        Me.grdEncaiss.Bands(0).Columns("Journal_Mnt_Debit").CellAppearance.TextHAlign = HAlign.Right
        Me.grdEncaiss.Bands(0).Columns("Journal_Mnt_Credit").CellAppearance.TextHAlign = HAlign.Right
        Me.grdEncaiss.Bands(0).Columns("Journal_Piece").CellAppearance.TextHAlign = HAlign.Right

        ' Conversion des montants en décimal
        For i = 0 To Me.grdEncaiss.Rows.Count - 1
            If IsNumeric(Me.grdEncaiss.Rows(i).Cells("Journal_Mnt_Debit").Value) Then
                Me.grdEncaiss.Rows(i).Cells("Journal_Mnt_Debit").Value = VELRELIA.Conversion.Convert.AmountToDecimal(Me.grdEncaiss.Rows(i).Cells("Journal_Mnt_Debit").Value)
            End If
            If IsNumeric(Me.grdEncaiss.Rows(i).Cells("Journal_Mnt_Credit").Value) Then
                Me.grdEncaiss.Rows(i).Cells("Journal_Mnt_Credit").Value = VELRELIA.Conversion.Convert.AmountToDecimal(Me.grdEncaiss.Rows(i).Cells("Journal_Mnt_Credit").Value)
            End If
        Next

        Me.grdEncaiss.Bands(0).Columns("Journal_Piece").Header.ToolTipText = Me.rmLibelle.GetString(Me.Name & ".journal_piece_compta")
        ' UpdateData commits the rewritten cell values before the banding is applied.
        Me.grdEncaiss.UpdateData()

        ' Pyjama is applied to Journal_Piece only when the grid has no sort or its first sorted
        ' column is Journal_Piece, compared without regard to case. Sorting on another column
        ' would scatter the lines of a piece, so banding is skipped in that case.
        If Me.grdEncaiss.Bands(0).SortedColumns.Count = 0 Then
            Me.grdEncaiss.Pyjama(Me.grdEncaiss.Bands(0), "Journal_Piece")
        Else
            If Me.grdEncaiss.Bands(0).SortedColumns(0).Key.ToUpper = "Journal_Piece".ToUpper Then
                Me.grdEncaiss.Pyjama(Me.grdEncaiss.Bands(0), "Journal_Piece")
            End If
        End If
    End Sub

#End Region

End Class
