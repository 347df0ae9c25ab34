' Handles automatic debits in three areas: purging ticked kiosk debit rows, listing and deleting
' posted debit history, and printing debit reports through Crystal. Behaviour branches on
' _PrelevementAppli, which picks the TS or ELRETRA variant for the account list, the receivable
' filter, the kiosk purge and the filter file paths. History goes from ChargeTabPageHistorique
' (filters), to SelectListePrelevement (query), to ModifGridPrelevement (grid layout).
' IsSupprimableHistoPrelev checks the same grid selection that DeleteHistoPrelev removes, and the
' deletion ends by reloading the list. Reports write a DataSet to an XML file named after the
' edition number in Variables.EditionDir, and the Crystal form prints from it.
Imports VELRELIA.Crystal
Imports VELRELIA.ClientWinSock
Imports VELRELIA.Global
Imports VELRELIA.IO
Imports VELRELIA.Passe
Imports Infragistics.Win.UltraWinGrid


Imports VELRELIA.Affichage
Imports VELRELIA.Edition
Imports VELRELIA.Environnement
Imports VELRELIA.ControlsActif
Imports VELRELIA.ControlsLook

Partial Public Class frmPrelevement
    Inherits VELRELIA.Forms.FormTS

#Region "Variable de form"

#End Region

#Region "partie Histo Prelevement"

    ''' <summary>
    ''' Removes the ticked rows from grdPrelevHote and deletes the matching KSK_Prelev records with
    ''' a single statement.
    ''' </summary>
    Private Sub PurgeKiosk()
        Dim strListHote As String = ""
        ' The loop runs from the last row to the first because ticked rows are deleted inside it;
        ' a forward loop would shift the indices and skip the row after each deletion. Ids collect
        ' in reverse grid order, so hosts 12 (row 0) and 7 (row 1) give "Hote_Id In (7,12)".
        For i As Integer = grdPrelevHote.Rows.Count - 1 To 0 Step -1
            Dim row As UltraGridRow
            row = grdPrelevHote.Rows(i)
            If CBool(row.Cells("select").Value) Then
                If strListHote.Length > 0 Then strListHote &= ","
                strListHote &= row.Cells("Hote_Id").Text()
                ' The grid row is removed before the database call, so a failed DELETE below only
                ' shows the error message.
                row.Delete(False)
            End If
        Next
        ' When nothing is ticked, no statement is sent, so an empty IN () list never reaches the
        ' database.
        If strListHote.Length > 0 Then
            Dim SQL As String
            SQL = "  DELETE FROM KSK_Prelev "
            SQL &= " WHERE Hote_Id In (" & strListHote & ")"
            ' ELRETRA purges kiosk rows with account -1; TS purges all the others.
            SQL &= "   AND Compte_Id " & IIf(_PrelevementAppli = PrelevAppli.ELRETRA, "=", "<>") & " -1 "
            If Variables.BDD.ExecuteDelete(SQL) = False Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If
    End Sub

#Region "Historique des prélèvements"

    Private Sub ChargeTabPageHistorique()
        ' Applies the Historique access right to both the tab and the delete buttons, then resets
        ' the establishment combo and sets up the period with no preset dates.
        AccesTab(Droit.Historique, tabPrelevement.Tabs("Historique"))
        BoutonsSupprimerPrelev.AccesBoutons(Droit.Historique)

        cboEtabHisto.Init()
        tsPeriode.InitPeriode(TS_Periode.InitDate.Aucune)

        Dim SQL As String

        Select Case _PrelevementAppli
            Case PrelevAppli.TS
                grdCompteHisto.Charger(TS_SelectGrid.TypeGrille.Liste_Prelev)
            Case PrelevAppli.ELRETRA
                ' The ELRETRA account list keeps ELRETRA accounts whose affectation code starts
                ' with 4 and that are linked to the chosen establishment. When the combo is 0, any
                ' establishment from Autorisation.GetListEtab matches instead. Each label joins
                ' name and code with the || operator, as "Name - Code".
                SQL = "  SELECT Compte_Id, (Compte_Lib || ' - ' || Compte_Cpt_Affect) AS Compte_Lib "
                SQL &= " FROM TSC_Compte "
                SQL &= " WHERE Appli_Id = " & Appli.ELRETRA
                SQL &= "   AND Compte_Cpt_Affect LIKE '4%' "
                SQL &= "   AND EXISTS (SELECT TSC_CompteEtab.Etab_Id "
                SQL &= "               FROM TSC_CompteEtab "
                SQL &= "               WHERE TSC_CompteEtab.Compte_Id = TSC_Compte.Compte_Id "
                ' cboEtabHisto is read just after Init, so this branch depends on the value Init
                ' leaves in it.
                If cboEtabHisto.Value <> 0 Then
                    SQL &= "               AND TSC_CompteEtab.Etab_Id = " & cboEtabHisto.Value
                Else
                    SQL &= "               AND TSC_CompteEtab.Etab_Id IN (" & Autorisation.GetListEtab & ") "
                End If
                SQL &= "           ) "
                grdCompteHisto.Charger(SQL, MyClass.Name, rmLibelle)
                ' In ELRETRA mode the list is loaded but the account filter stays hidden.
                grdCompteHisto.Visible = False
        End Select

    End Sub

    ''' <summary>
    ''' Builds the history list by pairing each automatic-debit journal line J1 with the other line
    ''' J2 of the same Journal_Piece. J1 is on an account whose code starts with 4; J2 is on account
    ''' -1 with a code starting with 5. J2 is joined to its encashment record for the SEPA
    ''' first-debit flag and mandate reference. DISTINCT removes duplicate rows from the joins. A
    ''' successful query replaces the grid's data source.
    ''' </summary>
    Private Sub SelectListePrelevement()
        Dim ds As New DataSet
        Cursor.Current = Curseur(Curseurs.Sablier)

        Dim SQL As String
        SQL = "SELECT DISTINCT TSF_Hote.Hote_Id, TSF_Hote.Hote_Elecom, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, "
        SQL &= "	TSF_Hote.Hote_Carte, J1.Journal_Date_Heure_Action As Journal_Date_Heure, (C1.Compte_Lib || ' - ' || C1.Compte_Cpt_Affect) AS Compte_Lib, "
        SQL &= "	(C2.Compte_Lib || ' - ' || C2.Compte_Cpt_Affect) AS Compte_Lib_CP, "
        ' Amounts are stored in hundredths. Dividing by 100 and formatting with To_Char turns 1234
        ' into 12.34, with the decimal separator taken from the database locale through the D
        ' pattern.
        SQL &= "	To_Char(Float8(J1.Journal_Mnt_Credit) / 100, '999990D99') As Journal_Mnt_Credit, J1.Journal_Piece, J1.Fqe_Id, J1.Bfm_Id, "
        SQL &= "   JE2.JournalEncaiss_Sepa_Sdd_Frst, JE2.JournalEncaiss_Sepa_Rum "
        SQL &= " FROM (TSC_Journal AS J1 "
        SQL &= "		INNER JOIN TSC_Compte AS C1 ON J1.Compte_Id = C1.Compte_Id) "
        SQL &= "	INNER JOIN( "
        SQL &= "		TSC_Journal AS J2 "
        SQL &= "			INNER JOIN TSC_Compte AS C2 ON J2.Compte_Id = C2.Compte_Id "
        SQL &= "			INNER JOIN TSC_JournalEncaiss AS JE2 ON J2.Journal_Id = JE2.Journal_Id) "
        SQL &= "		ON J1.Journal_Piece = J2.Journal_Piece "
        SQL &= "	INNER JOIN TSF_Hote ON J1.Hote_Id = TSF_Hote.Hote_Id "
        SQL &= "	LEFT JOIN TSC_JournalCreance AS JC ON JC.Journal_Id = J1.Journal_Id "
        SQL &= " WHERE C1.Compte_Cpt_Affect LIKE '4%' "
        SQL &= "	AND C2.Compte_Cpt_Affect LIKE '5%' "
        SQL &= "	AND J1.Journal_Acte = " & Acte.PrelevementAutomatique & " "
        SQL &= "	AND TSF_Hote.Etab_Id = " & cboEtabHisto.Value & " "
        ' Journal lines that carry a Caution_Id never appear in this list.
        SQL &= "	AND J1.Caution_Id IS Null "
        ' ELRETRA lists only debits linked to a receivable; TS lists only those without one.
        If _PrelevementAppli = PrelevAppli.ELRETRA Then
            SQL &= "	AND JC.Creance_Id IS NOT Null "
        Else
            SQL &= "	AND JC.Creance_Id IS Null "
        End If
        ' Concatenating -1 yields "= -1", the counterpart account that J2 must use.
        SQL &= "	AND J2.Compte_Id = " & -1
        ' An empty Valeur means no account is chosen, so every account that matches the 4 prefix
        ' is listed. Otherwise Valeur is placed in the IN list as it stands.
        If grdCompteHisto.Valeur <> "" Then
            SQL &= "	AND J1.Compte_Id IN (" & grdCompteHisto.Valeur & ") "
        End If
        ' With only the first-debit box ticked, only first debits show. With only the recurring
        ' box ticked, only the others show. Both ticked or neither adds no condition on the flag.
        If chkHistoAfficherFrst.Checked = True AndAlso chkHistoAfficherRcur.Checked = False Then
            SQL &= " AND JE2.JournalEncaiss_Sepa_Sdd_Frst = True "
        End If
        If chkHistoAfficherFrst.Checked = False AndAlso chkHistoAfficherRcur.Checked = True Then
            SQL &= " AND JE2.JournalEncaiss_Sepa_Sdd_Frst = False "
        End If
        SQL &= "	AND J1.Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(tsPeriode.DateDebut.ToString) & " "
        ' The period end is exclusive and set one day past DateFin, so when DateFin is at midnight
        ' every action on that last day is still included.
        SQL &= "	AND J1.Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(tsPeriode.DateFin.AddDays(1).ToString) & " "
        SQL &= " ORDER BY Hote_EleNom, Hote_ElePre, Hote_Id "

        ' On a failed query the grid keeps its previous content, and only the error message is
        ' shown.
        If Variables.BDD.ExecuteSelect(SQL, "Prelev", ds) = False Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Swapping the data source and relaying out the columns between BeginUpdate and
            ' EndUpdate makes the grid redraw once.
            grdHoteHisto.BeginUpdate()
            grdHoteHisto.DataSource = ds
            ModifGridPrelevement()
            grdHoteHisto.EndUpdate()
        End If
        Cursor.Current = Curseur(Curseurs.Fleche)
    End Sub

    ''' <summary>
    ''' Lays out the history grid. Captions come from resource keys "&lt;form name&gt;.&lt;column
    ''' key&gt;". The column keys used here must match the aliases chosen in SelectListePrelevement.
    ''' </summary>
    Private Sub ModifGridPrelevement()
        Dim band As UltraGridBand = grdHoteHisto.Bands(0)
        For Each col As UltraGridColumn In band.Columns
            col.Header.Caption = rmLibelle.GetString(Me.Name & "." & col.Key)
        Next
        band.Columns("Hote_Id").Hidden = True
        band.Columns("Hote_Carte").Hidden = True
        band.Columns("Hote_Elecom").Hidden = True
        band.Columns("Fqe_Id").Hidden = True
        band.Columns("Bfm_Id").Hidden = True

        band.Columns("Journal_Mnt_Credit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        band.Columns("Journal_Piece").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        band.Columns("Journal_Date_Heure").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        ' The date column uses a calendar style but is disabled, so the posting date cannot be
        ' edited from the grid.
        band.Columns("Journal_Date_Heure").CellActivation = Activation.Disabled
        band.Columns("Journal_Date_Heure").Style = ColumnStyle.DropDownCalendar

        grdHoteHisto.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        ' Extended selection lets the user pick several rows, which the delete check and the
        ' deletion then walk through.
        band.Override.SelectTypeRow = SelectType.Extended

        band.Columns("Hote_EleNom").Width = 130
        band.Columns("Hote_ElePre").Width = 130
        band.Columns("Journal_Date_Heure").Width = 80
        band.Columns("Compte_Lib").Width = 170
        band.Columns("Compte_Lib_CP").Width = 160
        band.Columns("Journal_Mnt_Credit").Width = 70
        band.Columns("Journal_Piece").Width = 70
        band.Columns("JournalEncaiss_Sepa_Sdd_Frst").Width = 50
        band.Columns("JournalEncaiss_Sepa_Rum").Width = 230

        grdHoteHisto.AllowColSizing = AllowColSizing.Free
        grdHoteHisto.UpdateData()

        grdHoteHisto.Pyjama(band, "Journal_Piece")
    End Sub

    Private Sub InitGridHistorique()
        grdHoteHisto.Clear()
    End Sub

    ''' <summary>
    ''' Deletes the selected debit pieces. It first finds and locks the receivables those pieces
    ''' touch, then opens a connection and transaction, deletes every journal line of each piece,
    ''' and rebalances each receivable. After the commit it tells the remote Espace Numérique server
    ''' and reloads the list. The Fin label rolls back while IdEncaissRoleback is still True and
    ''' unlocks the receivables if a lock was taken.
    ''' </summary>
    Private Sub DeleteHistoPrelev()

        Dim IdPieceToucheCreance As String
        Dim IdEncaissRoleback As Boolean = False
        Dim SQL, CreanceListId() As String
        Dim CreanceRes As Integer
        Dim lstIdPiece As New List(Of Integer)

        'Récupération des pièces de journaux
        Dim strPieceList As String = ""
        Dim rw As UltraGridRow
        ' Builds a piece list such as "5, 8" for the receivable lookup.
        For Each rw In grdHoteHisto.Selected.Rows
            If strPieceList.Length > 0 Then strPieceList &= ", "
            strPieceList &= rw.Cells("Journal_Piece").Value
        Next
        'Récupération des journaux_piece touchées par créance
        IdPieceToucheCreance = [Global].ELRETRA.GetCreancesToucheesParJournalPiece(strPieceList)
        ' A Nothing result stops before anything is locked or deleted. An empty string means no
        ' receivable is touched, so locking and rebalancing are skipped.
        If IdPieceToucheCreance Is Nothing Then Exit Sub

        'Ajoute le blocage des créances
        CreanceRes = 0
        If IdPieceToucheCreance.Length > 0 Then
            ' A result of -1 aborts. Any positive result is kept so the lock can be released at
            ' the end, whether the deletion succeeds or is rolled back.
            CreanceRes = [Global].ELRETRA.GererBlocageCreances(IdPieceToucheCreance, "Annulation de prélèvements", True)
            If CreanceRes = -1 Then Exit Sub
        End If

        Cursor.Current = Curseur(Curseurs.Sablier)
        If Variables.BDD.Open = False Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If
        If Variables.BDD.BeginTransaction(False) = False Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If
        ' From here on, every jump to Fin rolls back and closes the connection.
        IdEncaissRoleback = True
        For Each rw In grdHoteHisto.Selected.Rows
            SQL = "DELETE "
            SQL &= "FROM TSC_Journal "
            ' Removes every TSC_Journal line that shares the piece number, so both sides of the
            ' debit go together.
            SQL &= "WHERE Journal_Piece = " & rw.Cells("Journal_Piece").Value
            If Variables.BDD.ExecuteDelete(SQL, False) = False Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Fin
            End If
            ' A piece is recorded only after its lines are deleted; the remote server removal step
            ' uses this list.
            lstIdPiece.Add(CInt(rw.Cells("Journal_Piece").Value))
        Next
        'Rééquilibrage des créances
        If IdPieceToucheCreance.Length > 0 Then
            ' Ids are split on commas and trimmed, so "3, 9" rebalances receivables 3 and 9. A
            ' failed rebalance jumps to Fin and rolls everything back, with no message of its own
            ' here.
            CreanceListId = IdPieceToucheCreance.Split(","c)
            For Each sCreanceId As String In CreanceListId
                If [Global].ELRETRA.ReequilibrerCreance(CInt(sCreanceId.Trim)) = False Then GoTo Fin
            Next
        End If
        If Variables.BDD.CommitTransaction(False) = False Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If
        ' Clearing the flag after the commit stops the Fin block from rolling back work that is
        ' already committed.
        IdEncaissRoleback = False
        If Variables.BDD.Close = False Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If
        'ESPACE NUMERIQUE
        Try
            ' The remote history is updated only when pieces were deleted, the Espace Numérique
            ' application is active, the establishment has both a login and a password, and
            ' IsPcClient holds. A failure here shows a message but does not undo the committed
            ' deletion.
            If lstIdPiece.Count > 0 AndAlso _
            Variables.ListAppli(Appli.EspaceNumerique).IsActivate() AndAlso _
            Variables.ListEtabConfig(cboEtabHisto.Value).EtabEspaceNum_Login <> "" AndAlso _
            Variables.ListEtabConfig(cboEtabHisto.Value).EtabEspaceNum_Pwd <> "" AndAlso IsPcClient(Variables.Proxy) Then
                Dim _RemoteServeur As Remote
                _RemoteServeur = New Remote(Variables.ConfigGeneral.Nom_PC_Serveur)
                If _RemoteServeur.SupprimerHistoriqueEncaissement(lstIdPiece, Variables.ListEtabConfig(cboEtabHisto.Value).EtabEspaceNum_Login, Variables.ListEtabConfig(cboEtabHisto.Value).EtabEspaceNum_Pwd, Variables.Proxy, cboEtabHisto.Value) = False Then
                    Throw New Exception(_RemoteServeur.ErrorMessage)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Modification des prélèvements sur l'espace numérique." & vbCrLf & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' The reload runs only on the success path, which then falls through into Fin with nothing
        ' to roll back.
        SelectListePrelevement()
Fin:
        If IdEncaissRoleback Then
            If Variables.BDD.RollbackTransaction(False) = False Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' If the rollback or the close fails, the method returns here, before the cursor
                ' reset and the unlock below.
                Exit Sub
            End If
            If Variables.BDD.Close = False Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If
        Cursor.Current = Curseur(Curseurs.Fleche)

        ' CreanceRes is above 0 only when locking ran and returned a positive value.
        If CreanceRes > 0 Then
            If [Global].ELRETRA.DebloquerCreance(CreanceRes, True) = False Then
                Exit Sub
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns False at the first selected row that belongs to an FQE or a month closure (non-null
    ''' Fqe_Id or Bfm_Id), after focusing its piece cell with the reason. An empty selection returns
    ''' True.
    ''' </summary>
    Private Function IsSupprimableHistoPrelev() As Boolean
        Dim rw As UltraGridRow
        For Each rw In grdHoteHisto.Selected.Rows
            If Not IsDBNull(rw.Cells("Fqe_Id").Value) Then
                grdHoteHisto.CellFocus(rw.Cells("Journal_Piece"), "Ce prélèvement ne peut être supprimé car il fait partie d'une FQE")
                Return False
            End If
            If Not IsDBNull(rw.Cells("Bfm_Id").Value) Then
                grdHoteHisto.CellFocus(rw.Cells("Journal_Piece"), "Ce prélèvement ne peut être supprimé car il fait partie d'une clôture de mois")
                Return False
            End If
        Next
        Return True
    End Function
#End Region

#Region "Edition"

#Region "Edition prélevement historique"

    ''' <summary>
    ''' Prints the history report. The data is written with its schema to
    ''' &lt;EditionDir&gt;\&lt;edition number&gt;.xml, replacing any earlier file, and the Crystal
    ''' form then prints that edition for the chosen establishment.
    ''' </summary>
    Private Sub EditionPrelevementHisto(ByVal dsEdition As DataSet, ByVal Titre As String)
        Dim FichierXML As String
        Dim NumEdition As Integer

        Cursor.Current = Curseur(Curseurs.Sablier)

        FichierXML = Variables.EditionDir & "\"
        NumEdition = Edition.TS_Compta.PrelevementHisto
        FichierXML &= NumEdition.ToString() & ".xml"

        ' With no DataSet or no rows, only an information message is shown and no file is written.
        If dsEdition Is Nothing OrElse dsEdition.Tables(0).Rows.Count = 0 Then
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            ' The first table is renamed Table1, so the XML always carries that table name
            ' whatever the query called it.
            dsEdition.Tables(0).TableName = "Table1"
            Try
                If System.IO.File.Exists(FichierXML) Then System.IO.File.Delete(FichierXML)
                dsEdition.WriteXml(FichierXML, XmlWriteMode.WriteSchema)

                Dim frmEtat As New Crystal.frmCrystal
                frmEtat.PrintEtat(NumEdition, CInt(cboEtabHisto.Value), Titre)
                frmEtat.ShowDialog()
                frmEtat.Dispose()
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

        Cursor.Current = Curseur(Curseurs.Fleche)
    End Sub

#End Region

    Private Sub ChargeTabPageEdition()
        ' In ELRETRA mode the file name gets a ELRETRA prefix in the same folder rather than a subfolder.
        ' For example, edition 12 gives \ELRETRA12 instead of \12.
        filterEditionPrelevable.Fichier = Variables.FilterDir & IIf(_PrelevementAppli = PrelevAppli.ELRETRA, "\ELRETRA", "\") & Edition.TS_Compta.PrelevementListePrelevable
        filterEditionDemande.Fichier = Variables.FilterDir & IIf(_PrelevementAppli = PrelevAppli.ELRETRA, "\ELRETRA", "\") & Edition.TS_Compta.PrelevementDemande
        filterEditionMandatSepa.Fichier = Variables.FilterDir & IIf(_PrelevementAppli = PrelevAppli.ELRETRA, "\ELRETRA", "\") & Edition.TS_Compta.PrelevementMandatSepa
        filterEditionAvisMigrationSepa.Fichier = Variables.FilterDir & IIf(_PrelevementAppli = PrelevAppli.ELRETRA, "\ELRETRA", "\") & Edition.TS_Compta.PrelevementAvisMigrationSepa


        cboEditionImprimante.Charger()
    End Sub

    ''' <summary>
    ''' Prints the edition chosen in optEdition. Each case sets the DataSet, edition number, title,
    ''' criteria text and optional Crystal parameters; then the same XML-then-Crystal path runs with
    ''' the chosen printer and establishment 1. An unmatched choice leaves DS as Nothing, which ends
    ''' in the no-data message.
    ''' </summary>
    Private Sub ImpressionEdition()
        Dim IdEdition As Integer
        Dim DS As DataSet = Nothing
        Dim FichierRTF As IO.FileRW
        Dim FichierXML As String
        Dim RepertoireRTF As String = Variables.EditionDir & "\"

        Dim TitreEdition As String = String.Empty
        Dim Criteres As String = ""
        Dim Param As Hashtable = Nothing

        With optEdition
            Select Case .Value
                Case "PrelevementListePrelevable"
                    DS = EditionPrelevementListePrelevable()
                    IdEdition = Edition.TS_Compta.PrelevementListePrelevable
                    TitreEdition = "LISTE DES PERSONNES AUTORISÉES" & vbCrLf & "À ÊTRE PRÉLEVÉES"
                    Criteres = filterEditionPrelevable.WhereValueToText()
                    Param = New Hashtable
                    ' The report receives the UseStagiaire setting as a Boolean parameter through
                    ' CBool on the stored value.
                    Param.Add("bUseStagiaire", CBool(Variables.ListParametre("UseStagiaire").Parametre_Valeur))

                Case "PrelevementDemande"
                    DS = EditionPrelevementDemande()
                    IdEdition = Edition.TS_Compta.PrelevementDemande
                    TitreEdition = "DEMANDE DE PRÉLÈVEMENT AUTOMATIQUE"
                    Criteres = filterEditionDemande.WhereValueToText()
                    ' Confirmation for the older request form is asked after its data is already
                    ' built; any answer but Yes skips printing.
                    If MessageBox.Show("Ce fonctionnement a été remplacé par le Mandat de prélèvement SEPA." & vbCrLf & vbCrLf & "Etes-vous sûr de vouloir imprimer une demande de prélèvement automatique ?", Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning) <> DialogResult.Yes Then
                        GoTo Fin
                    End If

                Case "PrelevementMandatSepa"
                    DS = EditionPrelevementMandatSepa()
                    IdEdition = Edition.TS_Compta.PrelevementMandatSepa
                    TitreEdition = "MANDAT DE PRÉLÈVEMENT SEPA"
                    Criteres = filterEditionMandatSepa.WhereValueToText()

                Case "PrelevementAvisMigrationSepa"
                    DS = EditionPrelevementAvisMigrationSepa()
                    IdEdition = Edition.TS_Compta.PrelevementAvisMigrationSepa
                    TitreEdition = "AVIS DE MIGRATION AU PRÉLÈVEMENT SEPA"
                    Criteres = ""

                    ' The migration notice reads the RTF template <EditionDir>\<edition
                    ' number>.rtf and passes its text to the report as Content_Rtf.
                    FichierRTF = New IO.FileRW(RepertoireRTF & IdEdition & ".rtf")
                    Param = New Hashtable
                    Param.Add("Content_Rtf", FichierRTF.ReadText())
            End Select
        End With

        FichierXML = RepertoireRTF & IdEdition.ToString() & ".xml"

        If DS Is Nothing OrElse DS.Tables(0).Rows.Count = 0 Then
            StopTraitement()
            MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            GoTo Fin
        End If
        Try
            StopAnnulation()
            If System.IO.File.Exists(FichierXML) Then System.IO.File.Delete(FichierXML)
            DS.WriteXml(FichierXML, XmlWriteMode.WriteSchema)
            Dim frm As New Crystal.frmCrystal(cboEditionImprimante.PrinterName)

            ' PrintEtat is called without parameters when no case created a Hashtable.
            If IsNothing(Param) Then
                frm.PrintEtat(IdEdition, 1, TitreEdition, Criteres)
            Else
                frm.PrintEtat(IdEdition, 1, TitreEdition, Criteres, Param)
            End If
            StopTraitement()
            frm.ShowDialog()
            frm.Dispose()
        Catch ex As Exception
            StopTraitement()
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
Fin:
        ' Every path ends here, including success and the no-data case, so StopTraitement also
        ' runs after paths that already called it.
        StopTraitement()

    End Sub

#End Region

#End Region

End Class
