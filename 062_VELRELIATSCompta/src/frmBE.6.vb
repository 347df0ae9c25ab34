' Builds deposit slips from the receipts shown in grdEncaiss, prints them, records them in the
' database, and lists slips already recorded. ImprimeBE copies the grid data into the shared field
' dsEdition and numbers its rows through AjouterNumBulletinBE. It then writes that data to an XML
' file and opens the report. ValideBE reads the numbered rows back from dsEdition, so it relies on
' ImprimeBE having filled it first. ValideBE then creates one TSC_BE record per slip number and
' attaches the matching journal lines in a single transaction. The history tab goes through
' ChargeTabPageHistorique, SelectBE and ModifGridBE, and SelectEncaissHisto details the slip
' selected in grdBE.
Imports VELRELIA.Global
Imports VELRELIA.Global.Variables
Imports VELRELIA.Global.Autorisation
Imports VELRELIA.Global.Evenement

Partial Public Class frmBE
    Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' Turns the numbered rows of dsEdition into stored slips: one TSC_BE insert per distinct
    ''' numero_bulletin, a counter update and links from TSC_JournalEncaiss, all inside one
    ''' transaction. Rows without Journal_Piece are ignored.
    ''' </summary>
    Private Sub ValideBE()
        Dim ireturn As Integer
        Dim ijourPiece As Integer
        Dim iBE_Num As Integer
        Dim iOldBE_Num As Integer = 0

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        ' Each failure from here on shows the database message and jumps to Fin, which only
        ' restores the cursor, so CommitTransaction is not reached on those paths.
        If BDD.Open() = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If
        If BDD.BeginTransaction(False) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If
        Dim rowEdition As DataRow
        ' Sorting by Compte_Lib then Hote_Elecom keeps rows sharing a slip number next to each
        ' other, because AjouterNumBulletinBE numbers by those same keys. A slip is therefore
        ' inserted once, when its number first appears.
        For Each rowEdition In dsEdition.Tables(0).Select("", "Compte_Lib, Hote_Elecom")

            ' Test si on a un journal de piece du BE
            If IsDBNull(rowEdition.Item("Journal_Piece")) = False Then
                ijourPiece = rowEdition.Item("Journal_Piece")
                ' numero_bulletin is stored as zero-padded text such as "000042", which becomes
                ' the integer 42 here.
                iBE_Num = rowEdition.Item("numero_bulletin")

                ' A new number starts a new slip. Later rows with the same number reuse the Be_Id
                ' left in ireturn.
                If iBE_Num <> iOldBE_Num Then
                    ' Récupération du prochain numéro de BE
                    Dim dsId As New DataSet
                    ' NextId('TSC_BE') supplies the Be_Id. Its single-cell result is read into
                    ' ireturn below.
                    If BDD.ExecuteStoredProcedure("SELECT NextId('TSC_BE')", dsId, False) = False Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo Fin
                    End If
                    ireturn = dsId.Tables(0).Rows(0).Item(0)

                    ' Insértion de BE
                    Dim sSQL As String
                    sSQL = "INSERT INTO TSC_BE "
                    sSQL &= "(Be_Id, Etab_Id, Be_Num, Be_Titre, Be_Date, Be_User) "
                    sSQL &= "VALUES ("
                    sSQL &= ireturn & ", "
                    ' When no establishment is chosen (value 0), the slip is stored with a Null
                    ' Etab_Id, which SelectBE later shows as "Tous les établissements".
                    sSQL &= IIf(cboEtab.Value <> 0, cboEtab.Value, "Null") & ", "
                    sSQL &= iBE_Num & ", "
                    ' An empty title falls back to the form caption.
                    sSQL &= Conversion.Convert.ToTxtBDD(IIf(txtTitre.Text <> "", txtTitre.Text, Me.Text)) & ", "
                    sSQL &= Conversion.Convert.ToDateBDD(dtDate.Value) & ", "
                    sSQL &= Conversion.Convert.ToTxtBDD(User_Nom) & " "
                    sSQL &= ")"
                    If BDD.ExecuteInsert(sSQL, False) = False Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo Fin
                    End If

                    sSQL = "UPDATE TSC_EtabCompta "
                    sSQL &= "SET "
                    ' The stored counter becomes the slip number just used plus one. For example,
                    ' after slip 42 it becomes 43, the next proposed number.
                    sSQL &= "EtabCompta_Num_Be = " & iBE_Num + 1 & " "
                    ' The counter is per establishment only when one is selected and the
                    ' shared-numbering parameter is off. Otherwise every establishment returned by
                    ' GetListEtab receives the same value.
                    If cboEtab.Value <> 0 AndAlso ListParametre("ConfigNumBeFqeCommun").Parametre_Valeur = False Then
                        sSQL &= " WHERE Etab_Id = " & cboEtab.Value
                    Else
                        sSQL &= " WHERE Etab_Id IN (" & GetListEtab() & ") "
                    End If
                    If BDD.ExecuteUpdate(sSQL, False) = False Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo Fin
                    End If
                    SetEvenSoft(Acte.ValidationBe, "Validation BE N°" & iBE_Num)
                End If

                ' Links every TSC_JournalEncaiss line whose journal shares this row's piece number
                ' to the current slip. This runs for every row, not only the first row of a slip.
                If ireturn > 0 Then

                    ' 300706 : Ajout dans TSC_JournalEncaiss du code BE
                    Dim sSQL As String
                    sSQL = "UPDATE TSC_JournalEncaiss "
                    sSQL &= "SET "
                    sSQL &= "Be_Id = " & ireturn & " "
                    sSQL &= "WHERE Journal_Id IN (SELECT TSC_Journal.Journal_Id FROM TSC_Journal WHERE Journal_Piece = " & ijourPiece & ") "
                    If BDD.ExecuteUpdate(sSQL, False) = False Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo Fin
                    End If
                End If
                ' Remembering the last number lets the check above tell the first row of a slip
                ' from the rows that follow it.
                iOldBE_Num = iBE_Num
            End If
        Next
        ' Validation de la transaction  ******************
        If BDD.CommitTransaction(False) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Only after a successful commit and close are the receipt list, the proposed number
            ' and the main window refreshed, and the title cleared.
            If BDD.Close = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            SelectEncaiss()
            SelectVisaNumBE()
            fMain.InitEncaiss()
            txtTitre.Text = ""
        End If
Fin:
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Empties the receipt grid and disables printing and final validation until new data is
    ''' loaded.
    ''' </summary>
    Private Sub InitGridEncaiss()
        grdEncaiss.Clear()
        cmdImprimer.Enabled = False
        cmdEditionDefinitive.Enabled = False
    End Sub

    ''' <summary>
    ''' Returns True once the XML file for report 2001 exists and the report window has been shown.
    ''' Along the way it leaves the numbered rows in dsEdition for ValideBE.
    ''' </summary>
    Private Function ImprimeBE(ByVal sTitre As String) As Boolean
        ImprimeBE = False
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        Dim sFichier As String = EditionDir & "\" & 2001 & ".xml"
        Try
            ' Deleting the old file first means the existence check after the Try can only succeed
            ' if WriteXml worked in this call.
            If System.IO.File.Exists(sFichier) Then
                System.IO.File.Delete(sFichier)
            End If
            dsEdition = New DataSet
            ' Working on a copy leaves the grid's own DataSet untouched by the renaming and
            ' removals below.
            dsEdition = DirectCast(grdEncaiss.DataSource, DataSet).Copy
            If dsEdition Is Nothing OrElse dsEdition.Tables("Encaiss").Rows.Count = 0 Then
                MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ImprimeBE = False
                GoTo Fin
            End If
            ' Relations and constraints are cleared so the MoyPaiement table can be removed,
            ' leaving only the receipts table under the name the report expects.
            dsEdition.Relations.Clear()
            dsEdition.Tables("Encaiss").Constraints.Clear()
            dsEdition.Tables("Encaiss").TableName = "BordereauxEncaissements"
            dsEdition.Tables.Remove("MoyPaiement")
            ' The returned DataSet holds only the rows within the per-slip limit, each carrying
            ' its slip number.
            dsEdition = AjouterNumBulletinBE(dsEdition, chkRegrouperElecom.Checked)
            dsEdition.WriteXml(sFichier, XmlWriteMode.WriteSchema)

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        If System.IO.File.Exists(sFichier) Then
            Dim crystal As New VELRELIA.Crystal.frmCrystal(SelectPrinter.Text)
            Dim hasTableParameter As Hashtable = New Hashtable
            Dim rowTreso As DataRow
            Dim dsTreso As DataSet = New DataSet
            ' Reads bank details for the chosen establishment, or for all of them ordered by
            ' Etab_Id when none is chosen.
            If BDD.ExecuteSelect("SELECT * FROM TSC_EtabRib WHERE Etab_Id " & _
                IIf(cboEtab.Value <> 0, " = " & cboEtab.Value, " IN (" & GetListEtab() & ") ORDER BY Etab_Id "), _
                "EtabRib", dsTreso) = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ImprimeBE = False
                GoTo Fin
            End If

            hasTableParameter.Add("dtDateBE", dtDate.Text)
            ' Only the first row is used, so with all establishments the lowest Etab_Id supplies
            ' the bank details. With no rows, both parameters are passed as empty strings.
            If dsTreso.Tables(0).Rows.Count > 0 Then
                rowTreso = dsTreso.Tables(0).Rows(0)
                hasTableParameter.Add("sEtabRib_Lib_Tresor", Conversion.Convert.SiDbNull(rowTreso.Item("EtabRib_Lib_Tresor"), Conversion.Convert.RetourDbNull.Chaine))
                ' Under the SEPA setting the IBAN is printed in place of the treasury account
                ' number.
                If ConfigGeneral.Config_NormeSepa_IBANBIC = True Then
                    hasTableParameter.Add("sEtabRib_Num_Tresor", Conversion.Convert.SiDbNull(rowTreso.Item("EtabRib_Iban"), Conversion.Convert.RetourDbNull.Chaine))
                Else
                    hasTableParameter.Add("sEtabRib_Num_Tresor", Conversion.Convert.SiDbNull(rowTreso.Item("EtabRib_Num_Tresor"), Conversion.Convert.RetourDbNull.Chaine))
                End If
            Else
                hasTableParameter.Add("sEtabRib_Lib_Tresor", "")
                hasTableParameter.Add("sEtabRib_Num_Tresor", "")
            End If
            hasTableParameter.Add("bRegrouperElecom", chkRegrouperElecom.Checked)
            If cboEtab.Value = 0 Then
                sTitre = sTitre & vbNewLine & "Tous les établissements"
            End If
            ' Report 2001 is the one whose data file was written above. Establishment 1 is passed
            ' when none is selected.
            crystal.PrintEtat(2001, IIf(cboEtab.Value = 0, 1, cboEtab.Value), sTitre, hasTableParameter)
            crystal.ShowDialog(Me)

            ImprimeBE = True
        End If
Fin:
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Function

    ''' <summary>
    ''' Gives each row a six-digit slip number and drops the rows beyond the per-slip maximum. A new
    ''' number starts whenever Compte_Lib changes, or Hote_Elecom changes when bRegrouperElecom is
    ''' False. For example, with spnNumBe at 42 and accounts A, A, B, the rows get 000042, 000042
    ''' and 000043.
    ''' </summary>
    Private Function AjouterNumBulletinBE(ByVal dsEdition As DataSet, ByVal bRegrouperElecom As Boolean) As DataSet
        Dim dsReturn As DataSet
        ' The column is added to the source before Clone so the returned table has it too.
        If dsEdition.Tables(0).Columns.Contains("numero_bulletin") = False Then
            dsEdition.Tables(0).Columns.Add(New DataColumn("numero_bulletin", GetType(System.String)))
        End If
        dsReturn = dsEdition.Clone()
        Dim vrowStatBE As DataRow()
        Dim iRow As Integer = 0
        Dim iCumul As Integer = 1
        Dim sCompteLibOLD As String = ""
        Dim sHote_EleComOLD As String = ""
        Dim rowStat As DataRow = Nothing
        Dim iMaxBE As Integer 'maxi nombre de chèque par BE
        Dim bDepasse As Boolean = False
        Dim sCompteLib As String
        Dim sHote_EleCom As String
        ' Maximum number of rows per slip, 300 when the setting is absent.
        iMaxBE = ConfigTS.Value("iMaxBE", 300)
        ' Rows are grouped by account (and by Hote_Elecom unless grouped), then ordered inside
        ' each slip by payer bank, drawer or only the action date, depending on the chosen sort.
        If DirectCast([Enum].ToObject(GetType(VELRELIA.Global.Tri), CInt(triEncaiss.DataValue)), VELRELIA.Global.Tri) = VELRELIA.Global.Tri.EncaissPayeur Then
            vrowStatBE = dsEdition.Tables(0).Select("", "Compte_Lib, " & IIf(bRegrouperElecom, "", "Hote_Elecom,") & " JournalEncaiss_Etab_Payeur, Journal_Date_Heure_Action")
        ElseIf DirectCast([Enum].ToObject(GetType(VELRELIA.Global.Tri), CInt(triEncaiss.DataValue)), VELRELIA.Global.Tri) = VELRELIA.Global.Tri.Tireur Then
            vrowStatBE = dsEdition.Tables(0).Select("", "Compte_Lib, " & IIf(bRegrouperElecom, "", "Hote_Elecom,") & " JournalEncaiss_Tireur, Journal_Date_Heure_Action")
        Else
            vrowStatBE = dsEdition.Tables(0).Select("", "Compte_Lib, " & IIf(bRegrouperElecom, "", "Hote_Elecom,") & " Journal_Date_Heure_Action")
        End If
        For Each rowStat In vrowStatBE
            sCompteLib = ""
            sHote_EleCom = ""
            If rowStat.Item("compte_lib") IsNot DBNull.Value Then sCompteLib = Convert.ToString(rowStat.Item("compte_lib"))
            ' When grouping is on, Hote_Elecom stays empty, so only an account change starts a new
            ' slip.
            If bRegrouperElecom = False AndAlso rowStat.Item("hote_elecom") IsNot DBNull.Value Then sHote_EleCom = Convert.ToString(rowStat.Item("hote_elecom"))

            ' The first group takes the number from spnNumBe. Each later group adds one. iCumul
            ' restarts at 1 for each group.
            If sCompteLibOLD <> sCompteLib OrElse sHote_EleComOLD <> sHote_EleCom Then
                If iRow = 0 Then
                    iRow = spnNumBe.Value
                Else
                    iRow += 1
                End If
                iCumul = 1
            End If
            rowStat.Item("numero_bulletin") = iRow.ToString("000000")
            ' With iMaxBE at 300, rows 301 and beyond of a slip are left out of the result and
            ' therefore are neither printed nor validated. The message appears only once per call.
            If iCumul <= iMaxBE Then
                dsReturn.Tables(0).ImportRow(rowStat)
            Else
                If bDepasse = False Then
                    MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxMaxBE1") & " (" & iMaxBE.ToString & ")" & vbNewLine & rmMessage.GetString(Me.Name & ".MsgBoxMaxBE2"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                bDepasse = True
            End If
            iCumul += 1
            sCompteLibOLD = sCompteLib
            sHote_EleComOLD = sHote_EleCom
        Next
        Return dsReturn
    End Function

    ''' <summary>
    ''' Sets the history buttons according to the ELRETRA or the history right, then loads the slip
    ''' list.
    ''' </summary>
    Private Sub ChargeTabPageHistorique()
        ' ELRETRA rights switch the buttons and make SelectBE list the other set of slips.
        If _ELRETRA = True Then
            BoutonsHistorique.AccesBoutons(VELRELIA.Global.Droit.ELRETRA)
        Else
            BoutonsHistorique.AccesBoutons(VELRELIA.Global.Droit.Historique)
        End If
        SelectBE()
    End Sub

    ''' <summary>
    ''' Lists recorded slips for the user's establishments, newest date and highest number first,
    ''' with each slip's total debit.
    ''' </summary>
    Private Sub SelectBE()
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        Dim sSQL As String
        sSQL = "  SELECT TSC_Be.Be_Id, TO_CHAR(TSC_Be.Be_Date, 'DD/MM/YY') AS Be_Date, TSC_Be.Be_Num, TSC_Be.Be_Titre, TSF_Etab.Etab_Id, COALESCE(TSF_Etab.Etab_Nom, 'Tous les établissements') AS Etab_Nom, TSC_Be.Be_User, "
        ' Debits are summed in hundredths. For example, 12345 is shown as 123.45.
        sSQL &= "        SUM(COALESCE(Journal_Mnt_Debit, 0))::float8 / 100.0 AS Journal_Mnt_Debit "
        sSQL &= " FROM TSC_Be "
        sSQL &= "   INNER JOIN TSC_JournalEncaiss ON TSC_JournalEncaiss.Be_Id = TSC_Be.Be_Id "
        sSQL &= "   INNER JOIN TSC_Journal ON TSC_JournalEncaiss.Journal_Id = TSC_Journal.Journal_Id "
        sSQL &= "   LEFT JOIN TSF_Etab ON TSC_Be.Etab_Id = TSF_Etab.Etab_Id "
        ' With _ELRETRA, only slips holding a piece tied to a receivable act are listed. Otherwise
        ' only slips without one are listed.
        sSQL &= " WHERE TSC_Be.Be_Id " & IIf(_ELRETRA, "", "NOT") & " IN "
        sSQL &= " ("
        sSQL &= "     SELECT DISTINCT JE.Be_Id "
        sSQL &= "     FROM TSC_JournalEncaiss AS JE "
        sSQL &= "     INNER JOIN TSC_Journal AS J ON J.Journal_Id = JE.Journal_Id "
        sSQL &= "     WHERE J.Journal_Piece IN "
        sSQL &= "     ( "
        sSQL &= "         SELECT J2.Journal_Piece "
        sSQL &= "         FROM TSC_Journal AS J2 "
        sSQL &= "         INNER JOIN TSC_JournalCreance AS JC ON J2.Journal_Id = JC.Journal_Id "
        sSQL &= "         INNER JOIN ELRETRA_Creance AS Cr ON Cr.Creance_Id = JC.Creance_Id "
        sSQL &= "         WHERE (J2.Journal_Acte = " & Acte.CreancePonctuelle & " "
        sSQL &= "		          OR J2.Journal_Acte = " & Acte.CreanceRecurrente & " "
        sSQL &= "		          OR J2.Journal_Acte = " & Acte.CreanceFoncierePonctuelle & " "
        sSQL &= "		          OR J2.Journal_Acte = " & Acte.CreanceFoncierePonctuelleRecurrente & " "
        sSQL &= "		          OR J2.Journal_Acte = " & Acte.CreanceFoncierePrelevSepa & ") "
        sSQL &= "            ) "
        sSQL &= "     AND JE.Be_Id IS NOT Null "
        sSQL &= " ) "
        ' Slips stored without an establishment are always included, alongside those of the
        ' establishments from GetListEtab.
        sSQL &= "   AND (TSC_Be.Etab_Id IS Null OR TSC_Be.Etab_Id IN (" & GetListEtab() & ") )"
        sSQL &= " GROUP BY TSC_Be.Be_Id, TSC_Be.Be_Date, TSC_Be.Be_Num, TSC_Be.Be_Titre, TSF_Etab.Etab_Id, TSF_Etab.Etab_Nom, TSC_Be.Be_User "
        sSQL &= " ORDER BY TSC_Be.Be_Date DESC, TSC_Be.Be_Num DESC "

        grdBE.BeginUpdate()
        grdBE.RempliGrid(sSQL, True, False, False, False)
        ModifGridBE()
        grdBE.EndUpdate()
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Sets the slip grid's captions, alignment, amount mask and widths, and hides the id columns.
    ''' </summary>
    Private Sub ModifGridBE()
        Dim oBand As Infragistics.Win.UltraWinGrid.UltraGridBand

        oBand = grdBE.Bands(0)
        For Each oColonne As Infragistics.Win.UltraWinGrid.UltraGridColumn In oBand.Columns
            ' Each caption is looked up under the form name and the column key, for example
            ' "frmBE.Be_Num".
            oColonne.Header.Caption = rmLibelle.GetString(Me.Name & "." & oColonne.Key)
        Next

        oBand.Columns("Be_Date").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        oBand.Columns("Be_Num").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        oBand.Columns("Journal_Mnt_Debit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        oBand.Columns("Journal_Mnt_Debit").MaskInput = "-nnnnnnnn.nn"

        oBand.Columns("Be_Date").Width = 70
        oBand.Columns("Be_Num").Width = 90
        oBand.Columns("Be_Titre").Width = 220
        oBand.Columns("Be_User").Width = 90
        oBand.Columns("Etab_Nom").Width = 150
        oBand.Columns("Journal_Mnt_Debit").Width = 80

        oBand.Columns("Be_Id").Hidden = True
        oBand.Columns("Etab_Id").Hidden = True
        ' The establishment column is hidden when only one establishment is configured.
        oBand.Columns("Etab_Nom").Hidden = (ListEtabConfig.Count = 1)
    End Sub

    ''' <summary>
    ''' Loads the receipts of the slip selected in grdBE, one line per account, action date, piece
    ''' and cheque details. It needs a selected row in grdBE, since both the slip number and the
    ''' Be_Id come from its first selected row.
    ''' </summary>
    Private Sub SelectEncaissHisto()
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        Dim sSQL As String
        sSQL = "SELECT (TSC_Compte.Compte_Lib || ' - ' || TSC_Compte.Compte_Cpt_Affect) AS Compte_Lib, "
        sSQL &= " TSC_Journal.Journal_Date_Heure_Action, "
        ' Host names, cards and ids that share a line are merged by GROUP_CONCAT, because several
        ' journal lines can belong to one grouped entry.
        sSQL &= " GROUP_CONCAT(TSF_Hote.Hote_Elenom || ' ' || TSF_Hote.Hote_Elepre) As Hote_EleNom, GROUP_CONCAT(TSF_Hote.Hote_Carte::text) AS Hote_Carte,"
        sSQL &= " GROUP_CONCAT(TSF_Jet.Jet_Cj::text) AS Jet_Cj, TSC_Journal.Journal_Piece, TSC_JournalEncaiss.JournalEncaiss_Etab_Payeur, TSC_JournalEncaiss.JournalEncaiss_Lieu_Compens, TSC_JournalEncaiss.JournalEncaiss_Num_Chq, TSC_JournalEncaiss.JournalEncaiss_Tireur, GROUP_CONCAT(TSC_JournalEncaiss.JournalEncaiss_Id::text) AS JournalEncaiss_Id, "
        sSQL &= " To_Char(FLOAT4(SUM(TSC_Journal.Journal_Mnt_Debit)) / 100, '999990D99') AS Journal_Mnt_Debit, "
        sSQL &= " SUM(TSC_Journal.Journal_Mnt_Debit) AS Journal_Mnt_Debit_Num, "
        ' The slip number is written as a constant text column, so every returned line carries it.
        sSQL &= grdBE.Selected.Rows(0).Cells("Be_Num").Text & "::Text As Numero_Bulletin, "
        ' Translates the three known Hote_EleCom codes into labels from rmTypeHote. Any other code
        ' yields Null inside the concatenation.
        sSQL &= " GROUP_CONCAT(CASE TSF_Hote.Hote_EleCom "
        sSQL &= "   WHEN " & Hote.Elenia & " THEN '" & rmTypeHote.GetString(Hote.Elenia) & "' "
        sSQL &= "   WHEN " & Hote.Elelica & " THEN '" & rmTypeHote.GetString(Hote.Elelica) & "' "
        sSQL &= "   WHEN " & Hote.eleNIC75 & " THEN '" & rmTypeHote.GetString(Hote.eleNIC75) & "' "
        sSQL &= " END) AS Hote_EleCom "
        sSQL &= "FROM TSC_Journal "
        sSQL &= "LEFT JOIN TSC_JournalEncaiss ON TSC_Journal.Journal_Id = TSC_JournalEncaiss.Journal_Id "
        sSQL &= "INNER JOIN TSC_Compte ON TSC_Journal.Compte_Id = TSC_Compte.Compte_Id "
        sSQL &= "LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        sSQL &= "LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id "
        sSQL &= "LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "
        ' Restricts the lines to the Be_Id taken from the selected slip row.
        sSQL &= "WHERE Be_Id = " & grdBE.Selected.Rows(0).Cells("Be_Id").Value & " "
        sSQL &= " GROUP BY TSC_Compte.Compte_Lib, TSC_Compte.Compte_Cpt_Affect, "
        sSQL &= " TSC_Journal.Journal_Date_Heure_Action, TSC_Journal.Journal_Piece, "
        sSQL &= " TSC_JournalEncaiss.JournalEncaiss_Etab_Payeur, TSC_JournalEncaiss.JournalEncaiss_Lieu_Compens, "
        sSQL &= " TSC_JournalEncaiss.JournalEncaiss_Num_Chq, "
        sSQL &= " TSC_JournalEncaiss.JournalEncaiss_Tireur "


        grdEncaissHisto.BeginUpdate()
        grdEncaissHisto.RempliGrid(sSQL, False, False, True, False)
        ModifGridEncaissHisto()
        grdEncaissHisto.EndUpdate()

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub


End Class
