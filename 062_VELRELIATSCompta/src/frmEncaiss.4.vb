' Deletes payment pieces and fills the simple payment grid for one resident, as part of the
' frmEncaiss form. DeleteEncaiss runs every piece inside one database transaction. For each piece
' it reads the per-host totals and the linked debt ids, deletes the journal rows, rebalances those
' debts and logs an event per host. It then commits, closes, reports the deletion to the remote
' server and reloads whichever grid is in use. SelectListeEncaiss queries the rows for _Hote_Id
' according to _TypeEncaissement and calls ModifGridEncaiss, which captions, hides, colours and
' formats the columns, using ListBE and ListFQE for the dropdowns. ModeControlEncaiss and
' ChargeTabPageSimple switch the controls between entry and browsing and reset the tab.
Imports VELRELIA.Data
Imports System.Data.OleDb
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.Global
Imports VELRELIA.Global.Controls
Imports VELRELIA.Validation.Controls
Imports VELRELIA.Validation.Validation
Imports VELRELIA.Validation
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinEditors
Imports System.Text
Imports Infragistics.Shared
Imports Infragistics.Win
Imports System.ComponentModel
Imports VELRELIA.TSCompta.Variables
Imports VELRELIA.Global.Variables
Imports VELRELIA.Graphisme.Image
Imports VELRELIA.EspaceNum
Imports VELRELIA.DateTime.DateTime
Imports VELRELIA.Conversion
Imports VELRELIA.Forms
Imports VELRELIA.ClientWinSock
Imports VELRELIA.Config
Imports VELRELIA.Database
Imports VELRELIA.Environnement
Imports VELRELIA.ControlsLook
Imports VELRELIA.LecteurCheque
Imports VELRELIA.Affichage.Affichage

Partial Public Class frmEncaiss
    Inherits FormTS

#Region " Déclarations "

#End Region

#Region " Implémentations "

    ''' <summary>
    ''' sLstPiece holds comma-separated piece numbers, for example "12,15", and each one is deleted
    ''' in turn. bHistoEtNonSimple chooses which grid is refreshed afterwards: grdEncaissHisto when
    ''' True, grdEncaissSimple when False.
    ''' </summary>
    Private Sub DeleteEncaiss(ByVal sLstPiece As String, ByVal bHistoEtNonSimple As Boolean)
        Dim SQL As String
        Dim dst As DataSet
        Dim dst2 As DataSet
        Dim drw As DataRow
        Dim i As Integer
        Dim chaine As String
        Dim listgridEncaiss_Id As List(Of Integer)
        Dim Current_Id As Integer
        Dim lPiece As Long

        ' The hourglass cursor is set here and reset at the Fin label, which every path through
        ' the method reaches.
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        'Démarre les transactions
        If Not BDD.Open Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf Not BDD.BeginTransaction Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' All pieces share the transaction opened above. Any error, on any piece, jumps to Fin
            ' before CommitTransaction, so no commit is issued for the pieces already processed
            ' either.
            For Each piece As String In sLstPiece.Split(","c)

                ' Each entry is parsed as Long before it is concatenated into the SQL text. A
                ' non-numeric entry stops the whole deletion.
                If Not Long.TryParse(piece, lPiece) Then
                    MessageBox.Show("Numéro de pièce invalide : " & piece, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo Fin
                End If

                'ALIMENTE TABLEAU hotes (suppression)

                SQL = "  SELECT Hote_Id, LTRIM(TO_CHAR(FLOAT8(SUM(Journal_Mnt_Debit))/100,'999990D99')) AS Journal_Mnt_Debit "
                ' Totals the debits per host for this piece's payment rows. Amounts are stored in
                ' hundredths, so the sum is divided by 100 and formatted with two decimals: 12345
                ' becomes "123.45", with the server's decimal separator. This read must run before
                ' the deletes, because the rows are gone afterwards.
                SQL += " FROM TSC_Journal "
                SQL += "   INNER JOIN TSC_JournalEncaiss ON TSC_JournalEncaiss.Journal_Id = TSC_Journal.Journal_Id "
                SQL += " WHERE TSC_Journal.Journal_Id IN (SELECT J.Journal_Id FROM TSC_Journal AS J WHERE J.Journal_Piece = " & lPiece.ToString & ") "
                SQL += "   AND Hote_Id Is Not NULL "
                SQL += " GROUP BY Hote_Id "
                dst = New DataSet
                If Not BDD.ExecuteSelect(SQL, "HoteEncaiss", dst) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo Fin
                End If

                ' Collects the distinct debt ids linked to the piece while its journal rows still
                ' exist. They are used after the deletes to rebalance each debt.
                SQL = "  SELECT DISTINCT TSC_JournalCreance.Creance_Id"
                SQL += " FROM TSC_Journal "
                SQL += "   INNER JOIN TSC_JournalCreance ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id "
                SQL += " WHERE TSC_Journal.Journal_Piece = " & lPiece.ToString
                dst2 = New DataSet
                If Not BDD.ExecuteSelect(SQL, "CreanceEncaiss", dst2) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo Fin
                End If

                ' The TSC_JournalEncaiss rows are removed first. The subquery finds them through
                ' TSC_Journal, so after the journal rows were deleted it would match nothing.
                SQL = "DELETE "
                SQL += "FROM TSC_JournalEncaiss "
                SQL += "WHERE Journal_Id IN (SELECT J.Journal_Id FROM TSC_Journal AS J WHERE J.Journal_Piece = " & lPiece.ToString & ") "
                If Not BDD.ExecuteDelete(SQL, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo Fin
                End If

                ' Removes every journal row carrying this piece number.
                SQL = "DELETE "
                SQL += "FROM TSC_Journal "
                SQL += "WHERE Journal_Piece = " & lPiece.ToString & " "
                If Not BDD.ExecuteDelete(SQL, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo Fin
                End If

                'Recalcule les éventuelles créances 
                For Each drw In dst2.Tables(0).Rows
                    ' Each debt found earlier is recalculated now that its journal rows are gone.
                    ' A failure jumps to Fin without committing.
                    If Not ELRETRA.ReequilibrerCreance(drw("Creance_Id")) Then
                        GoTo Fin
                    End If
                Next

                ' Event text for the deletion, with " ELRETRA" appended only in that payment mode.
                chaine = "Suppression d'un encaissement" & IIf(_TypeEncaissement = Journal.TypeEncaiss.ET_Encaissement_ELRETRA, " ELRETRA", "")

                Dim hote As String
                Dim LieuPiece As String
                LieuPiece = " (Pièce : " & piece & ")"
                ' Writes one event per host who paid into this piece.
                For i = 0 To dst.Tables(0).Rows.Count - 1
                    hote = ""
                    ' With several hosts the text names the host count and this host's share. For
                    ' example, a piece split 50.00 and 30.00 gives "sur 2 personnes dont 50.00 …
                    ' sur cette personne" on the first host. With a single host the text is just
                    ' "de 50.00 …".
                    If dst.Tables(0).Rows.Count > 1 Then
                        hote = " sur " & dst.Tables(0).Rows.Count.ToString & " personnes dont " & _
                                dst.Tables(0).Rows(i)("Journal_Mnt_Debit") & _
                                " " & Environnement.Environnement.GetCurrencySymbol & " sur cette personne"
                    Else
                        hote = " de " & dst.Tables(0).Rows(i)("Journal_Mnt_Debit") & " " & Environnement.Environnement.GetCurrencySymbol
                    End If
                    ' Records the deletion on the host's record, with the piece number appended.
                    Evenement.SetEvenFiche(dst.Tables(0).Rows(i)("Hote_Id"), Acte.Action_Suppression, chaine & hote & LieuPiece)
                Next
            Next
            ' The commit happens only once every piece has gone through all of its steps above.
            If Not BDD.CommitTransaction() Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                If Not BDD.Close() Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    ' The remote update runs only after the local commit and close. Its failure
                    ' shows a message, but the local deletion stays committed.
                    Try
                        'modification des encaissements sur l'espace numérique
                        If sLstPiece <> "" AndAlso ListAppli(Applis.EspaceNumerique).IsActivate AndAlso ListEtabConfig(IdentiteHote.Etab_Id).EtabEspaceNum_Login <> "" _
                            AndAlso ListEtabConfig(IdentiteHote.Etab_Id).EtabEspaceNum_Pwd <> "" AndAlso Environnement.Environnement.IsPcClient([Global].Variables.Proxy) Then
                            ' The piece numbers themselves are sent to the remote call as the list
                            ' of payment ids.
                            listgridEncaiss_Id = New List(Of Integer)()
                            For Each piece As String In sLstPiece.Split(","c)
                                Current_Id = CInt(piece)
                                listgridEncaiss_Id.Add(System.Convert.ToInt32(Current_Id))
                            Next

                            Dim [rem] As New Remote([Global].Variables.ConfigGeneral.Nom_PC_Serveur)
                            If Not [rem].SupprimerHistoriqueEncaissement(listgridEncaiss_Id, ListEtabConfig(IdentiteHote.Etab_Id).EtabEspaceNum_Login, ListEtabConfig(IdentiteHote.Etab_Id).EtabEspaceNum_Pwd, [Global].Variables.Proxy, IdentiteHote.Etab_Id) Then
                                ' A failed remote call is turned into an exception so that the
                                ' single Catch below reports it.
                                Throw New Exception([rem].ErrorMessage)
                            End If
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Modification des encaissements sur l'espace numérique." & vbNewLine & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try

                    ' The grid is reloaded between saving and restoring its active row, so the
                    ' user keeps their position.
                    If bHistoEtNonSimple Then
                        grdEncaissHisto.ActiveRowSave()
                        SelectEncaissHisto()
                        grdEncaissHisto.ActiveRowRestaure()
                    Else
                        grdEncaissSimple.ActiveRowSave()
                        Me.SelectListeEncaiss()
                        grdEncaissSimple.ActiveRowRestaure()
                        ' When the last payment of the host was deleted, the detail control is
                        ' emptied too.
                        If grdEncaissSimple.Rows.Count = 0 Then
                            ctrlEncaissement.Clear()
                        End If
                    End If
                End If
            End If
        End If
' Common exit for both success and error paths.
Fin:
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

#Region " Mode SIMPLE "

    ''' <summary>
    ''' Saisie = True means entry mode. It locks the host selector, the grid, the transfer button
    ''' and closing the form. The unpaid and print buttons also need at least one row in the grid.
    ''' </summary>
    Private Sub ModeControlEncaiss(ByVal Saisie As Boolean)
        ModeSaisie = Saisie
        IdentiteHote.Enabled = Not Saisie
        grdEncaissSimple.Enabled = Not Saisie
        cmdGestionImpaye.Enabled = Not Saisie AndAlso grdEncaissSimple.Rows IsNot Nothing AndAlso grdEncaissSimple.Rows.Count > 0
        cmdImprimer.Enabled = Not Saisie AndAlso grdEncaissSimple.Rows IsNot Nothing AndAlso grdEncaissSimple.Rows.Count > 0
        cmdTransferer.Enabled = Not Saisie
        EnableFermer = Not Saisie
    End Sub

    ''' <summary>
    ''' Prepares the simple tab each time it is shown. The payment control is loaded and the host
    ''' selector initialised only once, tracked by the two Init flags. On later calls the host is
    ''' reset to -1.
    ''' </summary>
    Private Sub ChargeTabPageSimple()
        BoutonsEncaissSimple.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Normal
        ctrlEncaissement.TypeEncaissement = _TypeEncaissement

        ' Visibility of the cheque filling comes from the "bChequeActive" setting, defaulting to
        ' False.
        ctrlEncaissement.RemplirChequeVisible = [Global].Variables.ConfigTS("bChequeActive", False)
        If Not ctrlEncaissementInit Then
            ctrlEncaissement.Charger()
            ctrlEncaissementInit = True
        End If

        ' All three button groups get the same add/modify/delete right.
        BoutonsEncaissSimple.AccesBoutons([Global].Droit.Ajout_Modif_Suppr)
        cmdEditerRTFRecu.AccesBoutons([Global].Droit.Ajout_Modif_Suppr)
        cmdGestionImpaye.AccesBoutons([Global].Droit.Ajout_Modif_Suppr)
        If IdentiteHoteInit Then
            IdentiteHote.Hote_Id = -1
        Else
            IdentiteHote.Init()
            IdentiteHoteInit = True
        End If

        ctrlEncaissement.Clear()
        grdEncaissSimple.Clear()
    End Sub

    ''' <summary>
    ''' Builds the dropdown list for the Be_Id column, mapping each Be_Id to the Be_Num shown to the
    ''' user. The ValueList created on declaration is replaced by the RempliValueList result.
    ''' </summary>
    Private Function ListBE() As ValueList
        Dim lstBE As ValueList = New ValueList

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)
        'Remplissage du grid BE
        Dim SQL As String
        SQL = "  SELECT Be_Id, Be_Num"
        SQL += " FROM TSC_Be"
        SQL += " ORDER BY Be_Id"
        lstBE = RempliValueList(SQL, "Be_Id", "Be_Num")
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
        Return lstBE
    End Function

    ''' <summary>
    ''' Same mechanism as ListBE, for the Fqe_Id column, displaying Fqe_Num.
    ''' </summary>
    Private Function ListFQE() As ValueList
        Dim lstFQE As ValueList = New ValueList

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)
        'Remplissage du grid Qualification
        Dim SQL As String
        SQL = "  SELECT Fqe_Id, Fqe_Num"
        SQL += " FROM TSC_Fqe"
        SQL += " ORDER BY Fqe_Id"
        lstFQE = RempliValueList(SQL, "Fqe_Id", "Fqe_Num")
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
        Return lstFQE
    End Function

    ''' <summary>
    ''' Fills grdEncaissSimple with the payments of _Hote_Id, excluding rows tied to a caution. The
    ''' rows are ordered by action date, so the last row is the most recent. The amount is read as
    ''' text here and converted in ModifGridEncaiss.
    ''' </summary>
    Private Sub SelectListeEncaiss()
        Dim SQL As String
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        SQL = "SELECT TSC_Journal.Journal_Id, TSC_Journal.Journal_Date_Heure_Action, "
        SQL += "	CAST(TSC_Journal.Journal_Mnt_Debit AS varchar) AS Journal_Mnt_Debit, "
        SQL += "	(TSC_Compte.Compte_Lib || ' - ' || TSC_Compte.Compte_Cpt_Affect) AS Compte_Lib, TSC_JournalEncaiss.JournalEncaiss_Num_Chq, "
        SQL += "	TSC_JournalEncaiss.JournalEncaiss_Tireur, TSC_JournalEncaiss.Be_Id, TSC_Journal.Fqe_Id, TSC_Journal.Bfm_Id, TSC_Journal.Journal_Piece, "
        ' MultiEncaisseurs counts the payment rows of every host sharing this piece. A piece split
        ' between two residents gives 2 > 1, which is True, and ModifGridEncaiss turns that into
        ' the icon column.
        SQL += " ((SELECT COUNT(J.Hote_Id) FROM TSC_Journal AS J INNER JOIN TSC_JournalEncaiss AS JE ON J.Journal_Id = JE.Journal_Id WHERE J.Journal_Piece = TSC_Journal.Journal_Piece) > 1 )::boolean As MultiEncaisseurs, "
        SQL += " Impaye_Id, Impaye_Date_Heure, Impaye_Acquitte, TSC_JournalEncaiss.Appli_Id, TSC_Journal.Compte_Id "
        SQL += "FROM TSC_Journal "
        SQL += "	INNER JOIN TSC_JournalEncaiss ON TSC_Journal.Journal_Id = TSC_JournalEncaiss.Journal_Id "
        SQL += "	INNER JOIN TSC_Compte ON TSC_Journal.Compte_Id = TSC_Compte.Compte_Id "
        ' Left join, so a payment with no unpaid record still appears with null Impaye columns,
        ' which ModifGridEncaiss tests.
        SQL += "	LEFT JOIN TSC_Impaye ON TSC_Impaye.Journal_Piece = TSC_Journal.Journal_Piece "
        SQL += "WHERE TSC_Journal.Hote_Id = " & _Hote_Id & " "
        SQL += "	 AND TSC_Journal.Caution_Id IS Null "
        ' In ELRETRA mode, only pieces linked to a debt are listed. In any other mode, only pieces
        ' with no debt link are listed.
        SQL += " AND " & IIf(_TypeEncaissement = Journal.TypeEncaiss.ET_Encaissement_ELRETRA, "", "NOT") & " EXISTS"
        SQL += " (SELECT 1 FROM TSC_Journal AS J2"
        SQL += " INNER JOIN TSC_JournalCreance AS JC ON J2.Journal_Id = JC.Journal_Id "
        SQL += " WHERE TSC_Journal.Journal_Piece = J2.Journal_Piece) "
        SQL += "ORDER BY TSC_Journal.Journal_Date_Heure_Action "

        ' Filling and formatting are enclosed in BeginUpdate/EndUpdate so the grid redraws once.
        grdEncaissSimple.BeginUpdate()
        grdEncaissSimple.RempliGrid(SQL, True, False, False, False)
        ModifGridEncaiss()
        grdEncaissSimple.EndUpdate()

        If grdEncaissSimple.Rows.Count > 0 Then
            cmdGestionImpaye.Enabled = True
            cmdImprimer.Enabled = True
            ' Selects and activates the last, newest payment.
            grdEncaissSimple.Rows(grdEncaissSimple.Rows.Count - 1).Selected = True
            grdEncaissSimple.Rows(grdEncaissSimple.Rows.Count - 1).Activated = True
        Else
            cmdGestionImpaye.Enabled = False
            cmdImprimer.Enabled = False
        End If

        ' In ELRETRA mode, a payment can be added only when the resident has at least one debt.
        If _TypeEncaissement = Journal.TypeEncaiss.ET_Encaissement_ELRETRA Then
            Dim oDST As DataSet
            Dim SQLNbCreance As String
            SQLNbCreance = "  SELECT Count(Creance_Id) As NbCreances "
            SQLNbCreance += " FROM ELRETRA_Creance "
            SQLNbCreance += " WHERE Hote_Id = " & _Hote_Id

            oDST = New DataSet
            If Not BDD.ExecuteSelect(SQLNbCreance, "NbCreances", oDST) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' A count of zero disables adding a payment in ELRETRA mode.
                If oDST.Tables(0).Rows(0)("NbCreances") = 0 Then
                    BoutonsEncaissSimple.AjoutEnabled = False
                Else
                    BoutonsEncaissSimple.AjoutEnabled = True
                End If
            End If
        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Runs after every refill. The image column is added only when it does not already exist,
    ''' because the grid keeps it between refills.
    ''' </summary>
    Private Sub ModifGridEncaiss()
        Dim grdBo As UltraGridBand = grdEncaissSimple.Bands(0)
        If Not grdBo.Columns.Exists("Has_MultiEncaisseurs") Then
            grdBo.Columns.Add("Has_MultiEncaisseurs", rmLibelle.GetString(Me.Name & ".Has_MultiEncaisseurs"))
            ' Typed as a byte array and shown through an image renderer, so a cell shows either
            ' the icon or nothing.
            grdBo.Columns("Has_MultiEncaisseurs").DataType = GetType(Byte())
            grdBo.Columns("Has_MultiEncaisseurs").Width = 120
            grdBo.Columns("Has_MultiEncaisseurs").CellAppearance.ImageHAlign = HAlign.Center
            grdBo.Columns("Has_MultiEncaisseurs").CellAppearance.ImageVAlign = VAlign.Middle
            grdBo.Columns("Has_MultiEncaisseurs").Editor = New EmbeddableImageRenderer
        End If

        Dim oCol As UltraGridColumn
        Dim oRow As UltraGridRow
        'Intitulés des colonnes
        Dim it As ColumnEnumerator = grdBo.Columns.GetEnumerator
        While it.MoveNext
            oCol = it.Current
            ' Every column caption comes from the resource key "<form name>.<column key>".
            oCol.Header.Caption = rmLibelle.GetString(Me.Name & "." & oCol.Key)
        End While
        grdBo.Columns("Journal_Id").Hidden = True
        grdBo.Columns("Bfm_Id").Hidden = True
        ' The hidden columns stay in the band, because the row loop below reads MultiEncaisseurs
        ' and the Impaye columns.
        grdBo.Columns("MultiEncaisseurs").Hidden = True
        grdBo.Columns("Impaye_Id").Hidden = True
        grdBo.Columns("Impaye_Date_Heure").Hidden = True
        grdBo.Columns("Impaye_Acquitte").Hidden = True
        grdBo.Columns("Appli_Id").Hidden = True
        grdBo.Columns("Compte_Id").Hidden = True

        'Affiche le montant au format de la monnaie locale
        Dim it4 As RowEnumerator = grdEncaissSimple.Rows.GetEnumerator
        ' oColor is never assigned, so it keeps the default empty Color. Applying it to each row
        ' clears the red or gray styling left from an earlier fill before the unpaid test runs
        ' again.
        Dim oColor As Color
        While it4.MoveNext
            oRow = it4.Current
            ' The icon is shown only for pieces shared by several hosts. Other rows get a null
            ' value.
            If CBool(oRow.Cells("MultiEncaisseurs").Value) Then
                grdEncaissSimple.InsertCellImage(oRow.Cells("Has_MultiEncaisseurs"), GetFromRessource("VELRELIA.Ressources.ok2.gif"))
            Else
                oRow.Cells("Has_MultiEncaisseurs").Value = DBNull.Value
            End If
            ' Replaces the text read from the query with the decimal amount produced by
            ' AmountToDecimal.
            oRow.Cells("Journal_Mnt_Debit").Value = Conversion.Convert.AmountToDecimal(oRow.Cells("Journal_Mnt_Debit").Value)
            oRow.Appearance.ForeColor = oColor
            oRow.Appearance.FontData.Bold = DefaultableBoolean.Default
            oRow.Appearance.BackColor = oColor
            oRow.ToolTipText = ""
            ' A payment with an unpaid record is styled by its settlement date. With no date it
            ' shows white bold on red, with the detection date in the tooltip. Once settled it is
            ' gray, and the tooltip shows both dates.
            If Not IsDBNull(oRow.Cells("Impaye_Id").Value) Then
                If IsDBNull(oRow.Cells("Impaye_Acquitte").Value) Then
                    oRow.Appearance.ForeColor = Color.White
                    oRow.Appearance.FontData.Bold = DefaultableBoolean.True
                    oRow.Appearance.BackColor = Color.Red
                    oRow.ToolTipText = "Cet encaissement fait l'objet d'un impayé NON ACQUITTÉ" & vbNewLine & "détecté le " & CDate(oRow.Cells("Impaye_Date_Heure").Value).ToLongDateString
                Else
                    oRow.Appearance.ForeColor = Color.Gray
                    oRow.ToolTipText = "Cet encaissement fait l'objet d'un impayé" & vbNewLine & "détecté le " & CDate(oRow.Cells("Impaye_Date_Heure").Value).ToLongDateString & " et " & vbNewLine & "acquitté le " & CDate(oRow.Cells("Impaye_Acquitte").Value).ToLongDateString
                End If
            End If
        End While

        'Liste n°BE, n°QualificationEncaissement
        grdBo.Columns("Be_Id").ValueList = ListBE()
        ' The dropdown shows Be_Num in place of the id, and NoEdit keeps the cell read-only.
        grdBo.Columns("Be_Id").Style = ColumnStyle.DropDownList
        grdBo.Columns("Be_Id").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate
        grdBo.Columns("Be_Id").CellActivation = Activation.NoEdit
        grdBo.Columns("Fqe_Id").ValueList = ListFQE()
        grdBo.Columns("Fqe_Id").Style = ColumnStyle.DropDownList
        grdBo.Columns("Fqe_Id").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate
        grdBo.Columns("Fqe_Id").CellActivation = Activation.NoEdit

        'Largeur des colonnes
        grdBo.Columns("Journal_Date_Heure_Action").Width = 110
        grdBo.Columns("Journal_Mnt_Debit").Width = 65
        grdBo.Columns("Compte_Lib").Width = 100
        grdBo.Columns("JournalEncaiss_Num_Chq").Width = 65
        grdBo.Columns("JournalEncaiss_Tireur").Width = 150
        grdBo.Columns("Be_Id").Width = 50
        grdBo.Columns("Fqe_Id").Width = 50
        grdBo.Columns("Journal_Piece").Width = 70
        grdBo.Columns("Has_MultiEncaisseurs").Width = 130

        'Alignement du texte
        grdBo.Columns("JournalEncaiss_Num_Chq").CellAppearance.TextHAlign = HAlign.Right
        grdBo.Columns("Journal_Mnt_Debit").CellAppearance.TextHAlign = HAlign.Right
        grdBo.Columns("Be_Id").CellAppearance.TextHAlign = HAlign.Right
        grdBo.Columns("Fqe_Id").CellAppearance.TextHAlign = HAlign.Right
        grdBo.Columns("Journal_Piece").CellAppearance.TextHAlign = HAlign.Right

        'formate les dates
        grdBo.Columns("Journal_Date_Heure_Action").CellActivation = Activation.NoEdit
        grdBo.Columns("Journal_Date_Heure_Action").Style = ColumnStyle.DropDownCalendar
        ' Display mask for date and time, with literals kept both in the data and on screen.
        grdBo.Columns("Journal_Date_Heure_Action").MaskInput = "dd/mm/yy hh:mm:ss"
        grdBo.Columns("Journal_Date_Heure_Action").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        grdBo.Columns("Journal_Date_Heure_Action").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals

        'Tooltip
        grdBo.Columns("Journal_Piece").Header.ToolTipText = rmLibelle.GetString(Me.Name & ".journal_piece_compta")

        ' Pushes the cell values changed in the loop above back to the grid's data source.
        grdEncaissSimple.UpdateData()
    End Sub

#End Region

#End Region

End Class
