' Validates a pending transfer or direct-debit batch inside one database transaction. It reads the
' batch rows from TSC_DiskTG for the current establishment, and for each selected row it writes a
' debit and matching credit journal entries for every movement of that host, all under one shared
' piece number. Depending on _TypeDisk it also marks deposits as returned, links entries to
' ELRETRA creances and rebalances them, records SEPA collection details, or posts a degradation
' credit. Each host gets an event on its record, the progress bar advances per selected row, and
' the pending batch is deleted before the commit. A failed step jumps to ERR_SUB, which skips both
' the delete and the commit.
Imports System.Windows.Forms
Imports VB = Microsoft.VisualBasic
Imports System.Resources
Imports VELRELIA.Affichage
Imports VELRELIA.Conversion
Imports VELRELIA.Conversion.Convert.RetourDbNull
Imports VELRELIA.Global
Imports VELRELIA.Global.Table


Partial Public Class DiskTG


    ' METIER :  Valide les remboursements de caution ou tous paiements ... et met à jour la fiche hote en conséquence
    Public Sub ValideVirementEnAttente()

        ' Amounts are held as Integer and are passed through Convert.AmountToDecimal only when
        ' they are written into event texts.
        Dim MntTotalRemb, MntTotalDegradation, MntVirement As Integer
        Dim DiskTG As DataSet
        ' NumRow indexes the selected rows, LastNum is the journal piece shared by one host's
        ' entries, and LastId is the id of the latest debit entry, which the linking calls below
        ' receive.
        Dim NumRow, LastNum, LastId As Integer
        Dim ResManager As ResourceManager


        ' The wait cursor stays on until ERR_SUB resets it. The success path also reaches that
        ' label.
        Cursor.Current = Curseur(Affichage.Curseurs.Attente)

        If Not Variables.BDD.Open Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' The transaction starts before any read, so every insert, update and delete below is
        ' committed together at the end.
        If Not Variables.BDD.BeginTransaction(False) Then

            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo ERR_SUB

        End If


        ' The resource strings are looked up by the same numeric keys (1002, 1003, 1018) that are
        ' written into Journal_Acte, so the label always matches the act code stored beside it.
        ResManager = New ResourceManager("VELRELIA.Ressources.Acte", GetType(Ressources.Ressources).Assembly)

        'Récupère les infos de la table TSC_DiskTG avec le n° du virement
        '----------------------------------------------------------------
        DiskTG = New DataSet
        Dim sql As String

        sql = "  SELECT * "
        sql &= " FROM TSC_DiskTG "

        ' The ELRETRA types use an inner join, so a batch row without a matching creance is left out.
        ' The other types use a left join and keep rows without a resident record.
        If Me._TypeDisk = TypeDiskTG.RemboursementELRETRA Or Me._TypeDisk = TypeDiskTG.PaiementSepareELRETRA Or Me._TypeDisk = TypeDiskTG.PrelevementELRETRA Then
            sql &= "	INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = TSC_DiskTG.Creance_Id "
        Else
            sql &= "	LEFT JOIN TSF_Hote ON TSC_DiskTG.Hote_Id = TSF_Hote.Hote_Id "
        End If

        ' Etab_Id is concatenated as a number, so only the current establishment's batch rows are
        ' read.
        sql &= " WHERE Etab_Id = " & Me._Etab_Id

        ' GetWhereCondition is appended directly after the Etab_Id test, so its text has to
        ' continue that WHERE clause.
        sql &= Me.GetWhereCondition


        ' The result lands in the first table of the DataSet, which every later Select and filter
        ' uses.
        If Not Variables.BDD.ExecuteSelect(sql, "Hote", DiskTG, False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo ERR_SUB
        End If


        Dim Rows() As DataRow

        ' Direct-debit batches treat every row as a row to process. The other types process only
        ' the rows whose Compte_Id is -1, and each of those rows gathers its host's movement rows
        ' below.
        Select Case Me._TypeDisk
            Case TypeDiskTG.Prelevement, TypeDiskTG.PrelevementELRETRA
                Rows = DiskTG.Tables(0).Select

            Case Else
                Rows = DiskTG.Tables(0).Select("Compte_Id = -1")
        End Select


        'Affichage de la barre de progression
        Variables.fMain.ProgressBar.Position = 0
        Variables.fMain.ProgressBar.Visible = True

        Dim Pourcent As Decimal = 0

        ' When no row is selected the loop does not run, so the progress division below never
        ' divides by zero and the code goes straight to deletion and commit.
        For NumRow = 0 To Rows.Length - 1

            ' Both totals restart for each selected row because they feed that host's event text
            ' and degradation entry.
            MntTotalDegradation = 0
            MntTotalRemb = 0


            'Récupère le prochain n° de journal
            '----------------------------------
            Dim DiskTG_Journal_Piece As New DataSet

            ' One piece number is drawn per selected row, before its movements are read. Every
            ' journal entry written for that host, including the degradation credit, shares it.
            If Not Variables.BDD.ExecuteStoredProcedure("SELECT NextValeur('Journal_Piece')", DiskTG_Journal_Piece, False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo ERR_SUB
            End If


            LastNum = DiskTG_Journal_Piece.Tables(0).Rows(0).Item(0)


            'Récupère toutes les transactions du compte_Id du dataset DiskTG
            '---------------------------------------------------------------
            Dim CollTsMvt As DataRow()

            ' The movement rows are those of the same host whose Compte_Id is not -1. The Hote_Id
            ' is concatenated into the filter, so a DBNull value there would produce an invalid
            ' expression.
            CollTsMvt = DiskTG.Tables(0).Select("Hote_Id = " & Rows(NumRow).Item("Hote_Id") & " AND Compte_Id <> -1")

            Dim LastIdJournal As Integer = 0
            LastId = 0

            Dim DiskTG_Movement As New DataSet


            'Boucle sur chaque mouvement
            '---------------------------
            For Each DataRowTsMvt As DataRow In CollTsMvt

                ' MntVirement starts as the row's transfer amount and is the figure written on
                ' both the debit and the credit entries of this movement.
                MntVirement = DataRowTsMvt.Item("DiskTG_Mnt")


                'Attention gestion particulière des remboursements de caution
                '------------------------------------------------------------
                If Me._TypeDisk = TypeDiskTG.RemboursementCaution Then

                    ' For deposit refunds the debit covers the refund plus the degradation
                    ' retained. For example, DiskTG_Mnt 50000 with DiskTG_Mnt_Degradation 10000
                    ' gives a debit of 60000, and the 10000 is later credited to the degradation
                    ' account.
                    MntVirement = MntVirement + DataRowTsMvt.Item("DiskTG_Mnt_Degradation")
                    MntTotalDegradation = MntTotalDegradation + DataRowTsMvt.Item("DiskTG_Mnt_Degradation")
                End If

                ' The id holder and the DataSet are cleared so that the NextId result below is the
                ' only value read.
                LastIdJournal = 0
                DiskTG_Movement = Nothing

                ' The new id becomes LastId. The deposit, creance and SEPA linking steps that
                ' follow refer to this debit entry through it.
                If Not Variables.BDD.ExecuteStoredProcedure("SELECT NextId('TSC_Journal')", DiskTG_Movement, False) Then
                    GoTo ERR_SUB
                Else
                    LastIdJournal = DiskTG_Movement.Tables(0).Rows(0).Item(0)
                End If

                LastId = LastIdJournal

                Dim sqlMvt As String

                sqlMvt = "INSERT INTO TSC_Journal "
                ' The column order here sets the order of the values appended below, so the two
                ' lists must change together.
                sqlMvt = sqlMvt & "	(Journal_Id, Hote_Id, Jet_Id, Caution_Id, Journal_User, Journal_Piece, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Journal_Taux_Tva, Journal_Solde_Avant, Journal_Mode, Journal_Anomalie, Journal_Mnt_Credit, Journal_Mnt_Debit, Compte_Id, Journal_Acte, Journal_Detail, Journal_Date_Heure, Journal_Date_Heure_Action ) "
                sqlMvt = sqlMvt & "VALUES ("

                sqlMvt = sqlMvt & LastId & ", "
                sqlMvt = sqlMvt & DataRowTsMvt.Item("Hote_Id") & ", "
                sqlMvt = sqlMvt & "	Null, "

                If Me._TypeDisk = TypeDiskTG.RemboursementCaution Then
                    sqlMvt = sqlMvt & DataRowTsMvt.Item("Caution_Id") & ", "
                Else
                    sqlMvt = sqlMvt & "	Null, "
                End If

                ' ToTxtBDD turns the user name into a SQL text literal.
                sqlMvt = sqlMvt & Convert.ToTxtBDD(Variables.User_Nom) & ", "
                sqlMvt = sqlMvt & LastNum & ", "
                sqlMvt = sqlMvt & "	Null, "
                sqlMvt = sqlMvt & "	'', "
                sqlMvt = sqlMvt & "	Null, "
                sqlMvt = sqlMvt & "	Null, "

                ' IIf yields the literal text Null when the prior balance is DBNull, so the SQL
                ' receives NULL rather than an empty value.
                sqlMvt = sqlMvt & IIf(IsDBNull(DataRowTsMvt.Item("DiskTG_Solde_Avant")), "Null", DataRowTsMvt.Item("DiskTG_Solde_Avant")) & ", "

                sqlMvt = sqlMvt & "	Null, "
                sqlMvt = sqlMvt & "	Null, "


                ' This entry is the debit side: Journal_Mnt_Credit gets Null, Journal_Mnt_Debit
                ' gets MntVirement, and the account and act depend on the batch type.
                Select Case Me._TypeDisk

                    Case TypeDiskTG.PaiementSepareELRETRA
                        sqlMvt = sqlMvt & " Null, "
                        sqlMvt = sqlMvt & MntVirement & ", "
                        sqlMvt = sqlMvt & DataRowTsMvt.Item("Compte_Id") & ", "
                        sqlMvt = sqlMvt & 1018 & ", "
                        sqlMvt = sqlMvt & Convert.ToTxtBDD(ResManager.GetString(1018) & " ELRETRA") & ", "


                    Case TypeDiskTG.Prelevement, TypeDiskTG.PrelevementELRETRA
                        sqlMvt = sqlMvt & "	Null, "
                        sqlMvt = sqlMvt & MntVirement & ", "
                        ' Direct debits post this debit on account -1. The matching credit further
                        ' down goes to the movement's own account.
                        sqlMvt = sqlMvt & -1 & ", "
                        sqlMvt = sqlMvt & 1002 & ", "
                        sqlMvt = sqlMvt & Convert.ToTxtBDD(ResManager.GetString(1002) & IIf(Me._TypeDisk = TypeDiskTG.PrelevementELRETRA, " ELRETRA", "")) & ", "

                    Case Else
                        sqlMvt = sqlMvt & "	Null, "
                        sqlMvt = sqlMvt & MntVirement & ", "
                        sqlMvt = sqlMvt & DataRowTsMvt.Item("Compte_Id") & ", "
                        sqlMvt = sqlMvt & 1003 & ", "

                        ' A non-blank _Journal_Detail replaces the default label. An ELRETRA
                        ' refund otherwise gets the suffix " Excédent ELRETRA".
                        If Me._Journal_Detail.Trim.Length = 0 Then
                            sqlMvt = sqlMvt & Convert.ToTxtBDD(ResManager.GetString(1003) & IIf(Me._TypeDisk = TypeDiskTG.RemboursementELRETRA, " Excédent ELRETRA", "")) & ", "
                        Else
                            sqlMvt = sqlMvt & Convert.ToTxtBDD(Me._Journal_Detail) & ", "
                        End If

                End Select


                ' Journal_Date_Heure records when the validation ran, while
                ' Journal_Date_Heure_Action carries the compensation date chosen for the batch.
                sqlMvt = sqlMvt & Convert.ToDateBDD(Now.ToString) & ", "
                sqlMvt = sqlMvt & Convert.ToDateBDD(Me._DateCompens.ToString)
                sqlMvt = sqlMvt & ")"


                If Not Variables.BDD.ExecuteInsert(sqlMvt, False) Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo ERR_SUB
                End If


                'possible de faire une remise de caution par compte, dans ce cas les dataRow se suivent
                'donc pas de reorientation par PieceGD, puisque déjà affectée pour tous les comptes du dossier
                '-----------------------------------------------------------------------------------------------
                If Me._TypeDisk = TypeDiskTG.RemboursementCaution Then

                    'remet à jour la fiche caution : caution rendue
                    '----------------------------------------------
                    sqlMvt = "UPDATE TSC_Caution "
                    sqlMvt = sqlMvt & "SET "
                    sqlMvt = sqlMvt & "	Caution_Rendue = True, "
                    sqlMvt = sqlMvt & "	Caution_Date_Prevue = " & Convert.ToDateBDD(Now.ToShortDateString) & " "
                    sqlMvt = sqlMvt & "WHERE Caution_Id = " & DataRowTsMvt.Item("Caution_Id") & " "

                    If Not Variables.BDD.ExecuteUpdate(sqlMvt, False) Then
                        MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo ERR_SUB
                    End If

                ElseIf Me._TypeDisk = TypeDiskTG.RemboursementELRETRA OrElse Me._TypeDisk = TypeDiskTG.PaiementSepareELRETRA Then

                    ' IIf evaluates both branches before it chooses one, so Source_Id and
                    ' TypeAvance_Id are read for both ELRETRA types. Both columns must exist in the
                    ' query result, or Item throws even for the type that passes Nothing.
                    If ELRETRA.InsertJournalCreance(LastId, DataRowTsMvt.Item("Creance_Id"), IIf(Me._TypeDisk = TypeDiskTG.PaiementSepareELRETRA, DataRowTsMvt.Item("Source_Id"), Nothing), IIf(Me._TypeDisk = TypeDiskTG.RemboursementELRETRA, DataRowTsMvt.Item("TypeAvance_Id"), Nothing)) < 1 Then
                        GoTo ERR_SUB
                    End If

                ElseIf Me._TypeDisk = TypeDiskTG.Prelevement OrElse Me._TypeDisk = TypeDiskTG.PrelevementELRETRA Then

                    ' GetInfosMandat fills these two variables by reference with the host's
                    ' mandate number and signature date.
                    Dim NumDossier As String = Nothing
                    Dim DateSignature As Date = Nothing


                    If Not Sepa.GetInfosMandat(DataRowTsMvt.Item("Hote_Id"), NumDossier, DateSignature) Then
                        GoTo ERR_SUB
                    End If

                    ' The collection details come from the selected row (payer, account holder,
                    ' first-collection flag), together with the mandate number just read, and are
                    ' attached to the debit entry LastId.
                    If Not Journal.InsertJournalEncaiss(LastId, Rows(NumRow).Item("EtabPayeur_Lib"), "", "", Rows(NumRow).Item("HoteRib_Titulaire"), -1, -1, Rows(NumRow).Item("DiskTG_Sepa_SDD_Frst"), NumDossier, 0) Then
                        MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo ERR_SUB
                    End If

                End If


                'Met à jour le journal courant avec le nouvel identifiant du lot de mouvement
                '---------------------------------------------------------------------------
                LastIdJournal = 0
                DiskTG_Movement = Nothing


                'Insert une credit sur le tiers payeur si c'est une ELRETRA D'accord arithmétique ...
                '---------------------------------------------------------------------------------
                If Me._TypeDisk = TypeDiskTG.PrelevementELRETRA Then

                    ' Récupère la répartition de tous les crédits du compte créance
                    '----------------------------------------------------------------------
                    Dim MntCreditDCP As Integer = 0
                    Dim MntCreditDC1 As Integer = 0
                    Dim SrcIdDCP As Integer = 0
                    Dim SrcIdDC1 As Integer = 0


                    ' PreparerRepartitionEncaissELRETRA fills the two credit amounts and the two
                    ' source ids by reference for this creance and host.
                    If Not ELRETRA.PreparerRepartitionEncaissELRETRA(DataRowTsMvt.Item("Creance_Id"), Rows(NumRow).Item("Hote_Id"), MntCreditDC1, MntCreditDCP, SrcIdDC1, SrcIdDCP) Then GoTo ERR_SUB

                    Dim MntDC1 As Integer = 0
                    Dim MntDCP As Integer = 0

                    ' The first share is capped by the negated DCP credit. With MntVirement 30000
                    ' and MntCreditDCP -20000, MntDCP is 20000 and MntDC1 is 10000. With
                    ' MntCreditDCP 0, MntDCP is 0 and the whole 30000 goes to MntDC1.
                    MntDCP = System.Math.Min(MntVirement, -MntCreditDCP)
                    MntDC1 = MntVirement - MntDCP


                    If MntDCP > 0 Then

                        ' InsertCreditJournal returns the new journal id, and a value below 1 is
                        ' treated as failure. That id, not LastId, is linked to the creance on the
                        ' next line.
                        LastIdJournal = Journal.InsertCreditJournal(DataRowTsMvt.Item("Hote_Id"), LastNum, MntDCP, -1, CType(1002, Acte), ResManager.GetString(1002) & " ELRETRA", Me._DateCompens, MntCreditDC1, 31683, 0)

                        If LastIdJournal < 1 Then GoTo ERR_SUB

                        If ELRETRA.InsertJournalCreance(LastIdJournal, DataRowTsMvt.Item("Creance_Id"), 0, 0) < 1 Then GoTo ERR_SUB

                    End If

                    ' A share of zero writes no entry, so one movement can produce one or two
                    ' credit entries here.
                    If MntDC1 > 0 Then

                        LastIdJournal = Journal.InsertCreditJournal(DataRowTsMvt.Item("Hote_Id"), LastNum, MntDC1, -1, CType(1002, Acte), ResManager.GetString(1002) & " ELRETRA", Me._DateCompens, SrcIdDC1, 31683, 0)

                        If LastIdJournal < 1 Then GoTo ERR_SUB

                        If ELRETRA.InsertJournalCreance(LastIdJournal, DataRowTsMvt.Item("Creance_Id"), 0, SrcIdDCP) < 1 Then GoTo ERR_SUB

                    End If


                Else

                    ' In this branch the credit is a separate entry with a fresh id, written under
                    ' the same piece LastNum as the debit.
                    If Not Variables.BDD.ExecuteStoredProcedure("SELECT NextId('TSC_Journal')", DiskTG_Movement, False) Then
                        GoTo ERR_SUB
                    Else
                        LastIdJournal = DiskTG_Movement.Tables(0).Rows(0).Item(0)
                    End If


                    sqlMvt = "INSERT INTO TSC_Journal "
                    sqlMvt = sqlMvt & "	(Journal_Id, Hote_Id, Jet_Id, Journal_User, Journal_Piece, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Journal_Taux_Tva, Journal_Solde_Avant, Journal_Mode, Journal_Anomalie, Journal_Mnt_Credit, Journal_Mnt_Debit, Compte_Id, Journal_Acte, Journal_Detail, Journal_Date_Heure, Journal_Date_Heure_Action ) "
                    sqlMvt = sqlMvt & "VALUES ("

                    sqlMvt = sqlMvt & LastIdJournal & ", "
                    ' The host is taken from the selected row rather than from the movement row.
                    ' With a selected row whose Compte_Id is -1, its movements share its Hote_Id
                    ' through the filter above.
                    sqlMvt = sqlMvt & Rows(NumRow).Item("Hote_Id") & ", "
                    sqlMvt = sqlMvt & "	Null, "
                    sqlMvt = sqlMvt & Convert.ToTxtBDD(Variables.User_Nom) & ", "
                    sqlMvt = sqlMvt & LastNum & ", "
                    sqlMvt = sqlMvt & "	Null, "
                    sqlMvt = sqlMvt & "	'', "
                    sqlMvt = sqlMvt & "	Null, "
                    sqlMvt = sqlMvt & "	Null, "
                    sqlMvt = sqlMvt & "	Null, "
                    sqlMvt = sqlMvt & "	Null, "
                    sqlMvt = sqlMvt & "	Null, "

                    ' The credit mirrors the debit. Journal_Mnt_Credit gets MntVirement, and the
                    ' account is -1, except for a direct debit, which credits the movement's own
                    ' account.
                    Select Case Me._TypeDisk

                        Case TypeDiskTG.PaiementSepareELRETRA
                            sqlMvt = sqlMvt & MntVirement & ", "
                            sqlMvt = sqlMvt & " Null, "
                            sqlMvt = sqlMvt & -1 & ", "
                            sqlMvt = sqlMvt & 1018 & ", "
                            sqlMvt = sqlMvt & Convert.ToTxtBDD(ResManager.GetString(1018) & " ELRETRA") & ", "


                        Case TypeDiskTG.Prelevement
                            sqlMvt = sqlMvt & MntVirement & ", "
                            sqlMvt = sqlMvt & " Null, "
                            sqlMvt = sqlMvt & DataRowTsMvt.Item("Compte_Id") & ", "
                            sqlMvt = sqlMvt & 1002 & ", "
                            sqlMvt = sqlMvt & Convert.ToTxtBDD(ResManager.GetString(1002)) & ", "

                        Case Else
                            sqlMvt = sqlMvt & MntVirement & ", "
                            sqlMvt = sqlMvt & "	Null, "
                            sqlMvt = sqlMvt & -1 & ", "
                            sqlMvt = sqlMvt & 1003 & ", "

                            If Me._Journal_Detail.Trim.Length = 0 Then
                                sqlMvt = sqlMvt & Convert.ToTxtBDD(ResManager.GetString(1003) & IIf(Me._TypeDisk = TypeDiskTG.RemboursementELRETRA, " Excédent ELRETRA", "")) & ", "
                            Else
                                sqlMvt = sqlMvt & Convert.ToTxtBDD(Me._Journal_Detail) & ", "
                            End If

                    End Select

                    sqlMvt = sqlMvt & Convert.ToDateBDD(Now.ToString) & ", "
                    sqlMvt = sqlMvt & Convert.ToDateBDD(Me._DateCompens.ToString)
                    sqlMvt = sqlMvt & ")"


                    If Not Variables.BDD.ExecuteInsert(sqlMvt, False) Then
                        MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo ERR_SUB
                    End If


                    ' For the ELRETRA refund and separate-payment types the credit entry is also
                    ' linked to the selected row's creance, with zero for both optional ids.
                    If Me._TypeDisk = TypeDiskTG.RemboursementELRETRA OrElse Me._TypeDisk = TypeDiskTG.PaiementSepareELRETRA Then

                        If ELRETRA.InsertJournalCreance(LastIdJournal, Rows(NumRow).Item("Creance_Id"), 0, 0) < 1 Then
                            GoTo ERR_SUB
                        End If

                    End If

                End If

                ' Only DiskTG_Mnt is summed, so the refund total excludes degradations. In the
                ' 50000 and 10000 example the event reports 50000 and the degradation 10000
                ' separately.
                MntTotalRemb = MntTotalRemb + DataRowTsMvt.Item("DiskTG_Mnt")

            Next


            'gestion particulière des remboursements de caution
            '--------------------------------------------------
            If Me._TypeDisk = TypeDiskTG.RemboursementCaution Then

                ' One degradation credit is written per host, for the sum of all its movements,
                ' after the movement loop. When the sum is zero, no entry is written.
                If MntTotalDegradation > 0 Then

                    Dim sqlMvt As String

                    'crée la piece de mouvement
                    '--------------------------
                    sqlMvt = "INSERT INTO TSC_Journal "
                    ' This column list uses a different order from the two earlier inserts, and
                    ' the values below follow this order.
                    sqlMvt = sqlMvt & "	(Journal_Id, Hote_Id, Jet_Id, Journal_User, Journal_Piece, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Journal_Mnt_Credit, Journal_Taux_Tva, Journal_Solde_Avant, Journal_Mode, Journal_Anomalie, Journal_Acte, Journal_Detail, Journal_Mnt_Debit, Journal_Date_Heure, Journal_Date_Heure_Action, Compte_Id) "
                    sqlMvt = sqlMvt & "VALUES ("

                    ' Here the id comes from NextId evaluated inside the INSERT itself, because
                    ' nothing later needs to refer to this entry.
                    sqlMvt = sqlMvt & "	NextId('TSC_Journal'), "
                    sqlMvt = sqlMvt & Rows(NumRow).Item("Hote_Id") & ", "
                    sqlMvt = sqlMvt & "	Null, "
                    sqlMvt = sqlMvt & Convert.ToTxtBDD(Variables.User_Nom) & ", "
                    sqlMvt = sqlMvt & LastNum & ", "
                    sqlMvt = sqlMvt & "	Null, "
                    sqlMvt = sqlMvt & "	'', "
                    sqlMvt = sqlMvt & "	Null, "
                    ' The degradation total goes in Journal_Mnt_Credit, and Journal_Mnt_Debit
                    ' stays Null further down.
                    sqlMvt = sqlMvt & MntTotalDegradation & ", "
                    sqlMvt = sqlMvt & "	Null, "
                    sqlMvt = sqlMvt & "	Null, "
                    sqlMvt = sqlMvt & "	Null, "
                    sqlMvt = sqlMvt & "	Null, "
                    sqlMvt = sqlMvt & 1003 & ", "
                    If Me._Journal_Detail.Trim.Length = 0 Then
                        sqlMvt = sqlMvt & Convert.ToTxtBDD(ResManager.GetString(1003)) & ", "
                    Else
                        sqlMvt = sqlMvt & Convert.ToTxtBDD(Me._Journal_Detail) & ", "
                    End If
                    sqlMvt = sqlMvt & "	Null, "
                    sqlMvt = sqlMvt & Convert.ToDateBDD(Now.ToString) & ", "
                    ' Both timestamps of this entry take the current time, whereas the movement
                    ' entries use the compensation date as their action date.
                    sqlMvt = sqlMvt & Convert.ToDateBDD(Now.ToString) & ", "
                    'mettre ici le compte degradation choisit par l'utilisateur
                    sqlMvt = sqlMvt & Me.GetCompteDegradationId & " "
                    sqlMvt = sqlMvt & ")"

                    If Not Variables.BDD.ExecuteInsert(sqlMvt, False) Then
                        MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo ERR_SUB
                    End If

                End If

            End If


            ' Each creance is rebalanced once per selected row, after all of that host's ELRETRA
            ' entries exist.
            If Me._TypeDisk = TypeDiskTG.RemboursementELRETRA OrElse Me._TypeDisk = TypeDiskTG.PaiementSepareELRETRA OrElse Me._TypeDisk = TypeDiskTG.PrelevementELRETRA Then

                If Not ELRETRA.ReequilibrerCreance(Rows(NumRow).Item("Creance_Id")) Then
                    GoTo ERR_SUB
                End If

            End If

            If Me._TypeDisk = TypeDiskTG.Prelevement OrElse Me._TypeDisk = TypeDiskTG.PrelevementELRETRA Then

                ' Only a row whose settlement number, read through SiDbNull, is positive leads to
                ' the update of the previous SEPA record.
                If Convert.SiDbNull(Rows(NumRow).Item("DiskTG_Sepa_NumReglement"), 2) > 0 Then


                    ' The whole selected row is handed over, so UpdatePrevious reads whatever
                    ' batch columns it needs.
                    If Not Sepa.UpdatePrevious(Rows(NumRow)) Then
                        GoTo ERR_SUB
                    End If

                End If

            End If


            'mise à jour éventuelle de la fiche
            '----------------------------------
            Select Case Me._TypeDisk


                ' Each type writes one event per host with its own act code and text. The amounts
                ' come from the totals built over that host's movements.
                Case TypeDiskTG.RemboursementSolde

                    Evenement.SetEvenFiche(Rows(NumRow).Item("Hote_Id"), 1003, "Remboursement de " & Convert.AmountToDecimal(MntTotalRemb))

                Case TypeDiskTG.RemboursementCaution

                    ' The degradation figure appears in the text only when it is not zero.
                    If MntTotalDegradation = 0 Then
                        Evenement.SetEvenFiche(Rows(NumRow).Item("Hote_Id"), 1003, "Remboursement caution de " & Convert.AmountToDecimal(MntTotalRemb))
                    Else
                        Evenement.SetEvenFiche(Rows(NumRow).Item("Hote_Id"), 1003, "Remboursement caution de " & Convert.AmountToDecimal(MntTotalRemb) & "(Dégradations de " & Convert.AmountToDecimal(MntTotalDegradation) & ")")
                    End If

                Case TypeDiskTG.RemboursementELRETRA

                    Evenement.SetEvenFiche(Rows(NumRow).Item("Hote_Id"), 1003, "Remboursement excédent ELRETRA de " & Convert.AmountToDecimal(MntTotalRemb))

                Case TypeDiskTG.PaiementSepareELRETRA

                    Evenement.SetEvenFiche(Rows(NumRow).Item("Hote_Id"), 1018, "Paiement de bourse ELRETRA non déductible de " & Convert.AmountToDecimal(MntTotalRemb))


                Case TypeDiskTG.Prelevement

                    ' The payer label from the selected row is appended in parentheses so the
                    ' event shows who collected the debit.
                    Evenement.SetEvenFiche(Rows(NumRow).Item("Hote_Id"), Acte.PRELEVT, "Prélèvement de " & Convert.AmountToDecimal(MntTotalRemb) & " (" & Rows(NumRow).Item("EtabPayeur_Lib") & ")")

                Case TypeDiskTG.PrelevementELRETRA

                    Evenement.SetEvenFiche(Rows(NumRow).Item("Hote_Id"), Acte.PRELEVT, "Prélèvement ELRETRA de " & Convert.AmountToDecimal(MntTotalRemb) & " (" & Rows(NumRow).Item("EtabPayeur_Lib") & ")")

            End Select


            'incrémente la bar de progression
            '--------------------------------
            Pourcent = Pourcent + (100 / Rows.Length)
            ' With 400 selected rows each pass adds 0.25, so the bar moves only once the running
            ' total is more than one point past the shown position. With 8 rows each pass adds
            ' 12.5, and the bar refreshes every time.
            If Pourcent > Variables.fMain.ProgressBar.Position + 1 Then
                Variables.fMain.ProgressBar.Position = Pourcent
                Variables.fMain.ProgressBar.LabelMessage = Pourcent.ToString("0.0") & "%"
            End If


        Next ' prochaine ligne de virement

        ' The bar is hidden before the final database steps, and ERR_SUB hides it again in any
        ' case.
        Variables.fMain.ProgressBar.Visible = False


        ' The pending-batch deletion runs inside the same transaction, and the commit is attempted
        ' only when it returns True.
        If Not DeleteVirementEnAttente(False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            If Not Variables.BDD.CommitTransaction(False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' The connection is closed only after a successful commit. A failed close shows
                ' its message and leaves through Exit Sub.
                If Not Variables.BDD.Close() Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If

        End If


' This label is reached by every failure jump and also by the normal path. Both routes end by
' hiding the bar and restoring the default cursor.
ERR_SUB:
        Variables.fMain.ProgressBar.Visible = False
        Cursor.Current = Curseur(Affichage.Curseurs.Defaut)


    End Sub


End Class
