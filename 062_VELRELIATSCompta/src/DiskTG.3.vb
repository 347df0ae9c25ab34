' Prepares and outputs the batch of pending payments or direct debits held in _dtHote for one
' establishment. It can delete pending TSC_DiskTG rows, print three reports, and write the
' transmission file. The three report methods share one pattern: copy or sort _dtHote into a
' DataSet, maybe keep only rows whose Compte_Id is -1, and write it with its schema to
' "<numEtat>.xml" under EditionDir. They then pass the state number, a title and a Hashtable of
' formula values to frmCrystal.PrintEtat. InitDataTable defines the columns the other methods read
' by name. WriteBinaryFile writes either the Content string or the SEPA XML documents held in an
' InfosFichierSepa into a temp folder, checks them, and lets the user save or zip them.
Imports System.IO
Imports System.Text
Imports System.Xml
Imports VELRELIA.Global
Imports VELRELIA.Config
Imports VELRELIA.Affichage
Imports VELRELIA.Conversion
Imports VELRELIA.DataClass
Imports VELRELIA.Validation


Partial Public Class DiskTG

#Region "Déclaration des propriétés (Private)"
#End Region

#Region "Déclaration des méthodes (Private)"
#End Region

#Region "Supprimer un virement mis en attente"
    ''' <summary>
    ''' Passing an empty list makes the other overload delete every pending row of the current
    ''' establishment.
    ''' </summary>
    Overloads Function DeleteVirementEnAttente(ByVal Connect As Boolean) As Boolean
        Return DeleteVirementEnAttente(Connect, "")
    End Function

    ''' <summary>
    ''' The method builds one DELETE on TSC_DiskTG whose Hote_Id filter is either a subquery or the
    ''' caller's list. It returns False only when Variables.BDD.ExecuteDelete reports failure, and
    ''' Connect is passed through to it unchanged. A non-empty lstHote_Id is pasted verbatim between
    ''' the IN parentheses, so it must already be SQL list text such as "12,15".
    ''' </summary>
    Overloads Function DeleteVirementEnAttente(ByVal Connect As Boolean, ByVal lstHote_Id As String) As Boolean

        ' With an empty list, every pending row for the establishment _Etab_Id is deleted. The
        ' ELRETRA types take their host ids from ELRETRA_Creance, the others from TSF_Hote.
        Dim sSQL As String = "DELETE "
        sSQL = sSQL & " FROM TSC_DiskTG "
        sSQL = sSQL & " WHERE Hote_Id IN ("
        'Supprimer tous les hotes
        If lstHote_Id = "" Then
            sSQL = sSQL & " SELECT Hote_Id "
            If _TypeDisk = TypeDiskTG.RemboursementELRETRA OrElse _TypeDisk = TypeDiskTG.PaiementSepareELRETRA OrElse _TypeDisk = TypeDiskTG.PrelevementELRETRA Then
                sSQL = sSQL & " FROM ELRETRA_Creance "
            Else
                sSQL = sSQL & " FROM TSF_Hote "
            End If
            ' _Etab_Id is concatenated as it stands, and the closing parenthesis of the IN clause
            ' is written here, so both branches end the clause at the same point.
            sSQL = sSQL & " WHERE Etab_Id = " & _Etab_Id & ") "
        Else
            'Supprimer un hote
            sSQL = sSQL & lstHote_Id & ")"
        End If

        ' Whatever GetWhereCondition returns is appended directly after the closing parenthesis,
        ' so it further restricts the same DELETE and its text has to fit at that position.
        sSQL = sSQL & GetWhereCondition()

        'Supprimer la sélection de ce virement (si virement en attente)
        If Not Variables.BDD.ExecuteDelete(sSQL, Connect) Then Return False

        ' Reaching this point means the delete ran; a query that matched no rows still counts as
        ' success unless ExecuteDelete says otherwise.
        Return True

    End Function
#End Region

#Region "Edition du bordereau des supports"
    ''' <summary>
    ''' The report is handed to the paying agency. Rows are ordered by holder name, and for anything
    ''' other than direct debits only rows with Compte_Id = -1 are kept. The title and the
    ''' bPrelevement flag depend on _TypeDisk. The wait cursor is set first and restored at the end
    ''' in every path, including errors.
    ''' </summary>
    Public Sub EditionBordereau()
        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Attente)

        Dim rsg As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Message_TSCompta", GetType(Ressources.Ressources).Assembly)
        Dim frmEtat As New VELRELIA.Crystal.frmCrystal
        Dim ds As New DataSet
        Dim condFormule As New Collections.Hashtable
        Dim numEtat As Integer

        ' Only the table that TrierDataTable returns for HoteRib_Titulaire is filtered below, so
        ' the report receives its rows in that order.
        ds.Tables.Add(TrierDataTable(_dtHote, "HoteRib_Titulaire"))

        'Génération d'un état destiné à être remis au TG
        If _FormatDisk = FormatDiskTG.SEPA Then
            'état 2021 : bordereau spécifique à l'envoi d'opérations SEPA
            numEtat = 2021
        Else
            numEtat = 2014
        End If
        ' The report reads its data from this fixed file name. For example, with SEPA the path is
        ' EditionDir & "\2021.xml", so each run overwrites the previous file of the same report.
        Dim sFic As String = EditionDir & "\" & numEtat.ToString & ".xml"

        'Enlever les Hote_Id dont Compte_Id <> -1 => je ne veux pas faire figurer, sur Le Bordereau destiné au TG, les sommes à remettre par virement sur le compte des établissements
        If _TypeDisk <> TypeDiskTG.Prelevement AndAlso _TypeDisk <> TypeDiskTG.PrelevementELRETRA Then
            Dim rw As DataRow
            ' The loop walks backwards so that RemoveAt does not shift rows that have not been
            ' visited yet; a forward loop would skip the row after each removal.
            For i As Integer = ds.Tables(0).Rows.Count - 1 To 0 Step -1
                rw = ds.Tables(0).Rows(i)
                ' A null Compte_Id is removed as well, so only rows explicitly set to -1 survive.
                ' For example, rows with Compte_Id -1, 5 and null leave one row.
                If IsDBNull(rw("Compte_Id")) OrElse rw("Compte_Id") <> -1 Then
                    ds.Tables(0).Rows.RemoveAt(i)
                End If
            Next
        End If

        Try
            ' The old file is deleted first so that the File.Exists test below only sees a file
            ' written in this run.
            If File.Exists(sFic) Then File.Delete(sFic)
            Dim sTitre As String
            ' The title is two or three lines joined with vbCrLf. Every type other than the two
            ' direct-debit ones gets the "REGLEMENTS" heading, with a third line chosen by type
            ' and "TROP-PERCUS" as the default.
            Select Case _TypeDisk
                Case TypeDiskTG.PrelevementELRETRA, TypeDiskTG.Prelevement
                    sTitre = "BORDEREAU DES PRELEVEMENTS" & vbCrLf
                    sTitre = sTitre & "A EFFECTUER"
                    ' Each branch adds bPrelevement exactly once. Hashtable.Add throws on a
                    ' duplicate key, so adding it twice would land in the Catch below.
                    condFormule.Add("bPrelevement", True)
                Case Else
                    sTitre = "BORDEREAU DES REGLEMENTS" & vbCrLf
                    sTitre = sTitre & "A EFFECTUER" & vbCrLf
                    If _TypeDisk = TypeDiskTG.PaiementSepareELRETRA Then
                        sTitre = sTitre & "(Paiement des Bourses et Aides non déductibles)"
                    ElseIf _TypeDisk = TypeDiskTG.RemboursementELRETRA Then
                        sTitre = sTitre & "EXCEDENTS ELRETRA"
                    Else
                        sTitre = sTitre & "TROP-PERCUS"
                    End If
                    condFormule.Add("bPrelevement", False)
            End Select
            ' When filtering left no rows, a message is shown and Exit Try skips both the write
            ' and the print. The cursor is still restored below.
            If ds Is Nothing OrElse ds.Tables(0).Rows.Count = 0 Then
                System.Windows.Forms.MessageBox.Show(rsg.GetString("frmRemboursement.MsgBoxAucuneDonnee"), System.Windows.Forms.Application.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
                Exit Try
            Else
                ' WriteSchema stores the column types with the data, so the report reads integers
                ' and booleans back with their types instead of as plain text.
                ds.WriteXml(sFic, XmlWriteMode.WriteSchema)
            End If

            ' The form is shown modally and disposed only after the user closes it. An exception
            ' in PrintEtat or ShowDialog skips Dispose and goes to the message in the Catch.
            If File.Exists(sFic) Then
                frmEtat.PrintEtat(numEtat, _EtabDisk_Id, sTitre, condFormule)
                frmEtat.ShowDialog()
                frmEtat.Dispose()
            End If

        Catch ex As Exception
            ' Any failure is reported to the user and swallowed; the caller gets no error signal.
            System.Windows.Forms.MessageBox.Show(ex.Message, System.Windows.Forms.Application.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try

        ' This runs after both the normal and the error path, so the default cursor always comes
        ' back.
        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Defaut)
    End Sub
#End Region

#Region "Edition liste des supports"

    ''' <summary>
    ''' This report works like EditionBordereau but keeps _dtHote's order and always uses state
    ''' 2015. It also passes bFormatDiskTG_Sepa so the report can tell SEPA apart from the other
    ''' formats. The brouillard flag only changes the title of non-debit lists.
    ''' </summary>
    Public Sub EditionListe(Optional ByVal brouillard As Boolean = False)
        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Attente)

        Dim rsg As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Message_TSCompta", GetType(Ressources.Ressources).Assembly)
        Dim frmEtat As New VELRELIA.Crystal.frmCrystal
        Dim ds As New DataSet
        Dim condFormule As New Collections.Hashtable
        Dim numEtat As Integer

        ' Copy gives the DataSet its own table, so removing rows below never touches _dtHote.
        ds.Tables.Add(_dtHote.Copy)

        'Génération d'un état destiné à être remis au TG
        numEtat = 2015
        ' The file is named "2015.xml" whatever the format, so a list run overwrites the previous
        ' list file.
        Dim sFic As String = EditionDir & "\" & numEtat.ToString & ".xml"

        'Enlever les Hote_Id dont Compte_Id <> -1 => je ne veux pas faire figurer, sur Le Bordereau destiné au TG, les sommes à remettre par virement sur le compte des établissements
        If _TypeDisk <> TypeDiskTG.Prelevement AndAlso _TypeDisk <> TypeDiskTG.PrelevementELRETRA Then
            Dim rw As DataRow
            ' The reverse loop and the -1 rule are the same as in EditionBordereau, so both
            ' reports keep the same set of rows.
            For i As Integer = ds.Tables(0).Rows.Count - 1 To 0 Step -1
                rw = ds.Tables(0).Rows(i)
                If IsDBNull(rw("Compte_Id")) OrElse rw("Compte_Id") <> -1 Then
                    ds.Tables(0).Rows.RemoveAt(i)
                End If
            Next
        End If
        Try
            If File.Exists(sFic) Then File.Delete(sFic)
            Dim sTitre As String
            Select Case _TypeDisk
                Case TypeDiskTG.PrelevementELRETRA, TypeDiskTG.Prelevement
                    sTitre = "LISTE ALPHABETIQUE DES PRELEVEMENTS " & vbCrLf
                    sTitre = sTitre & "A EFFECTUER"
                    condFormule.Add("bPrelevement", True)
                Case Else
                    sTitre = "LISTE ALPHABETIQUE DES REGLEMENTS " & vbCrLf
                    sTitre = sTitre & "A EFFECTUER" & vbCrLf
                    ' "BROUILLARD DES " goes in front of the type suffix. For example, brouillard
                    ' with RemboursementELRETRA ends the title with "BROUILLARD DES EXCEDENTS
                    ' ELRETRA". The two direct-debit types ignore this flag.
                    If brouillard Then sTitre = sTitre & "BROUILLARD DES "
                    If _TypeDisk = TypeDiskTG.PaiementSepareELRETRA Then
                        sTitre = sTitre & "(Paiement des Bourses et Aides non déductibles)"
                    ElseIf _TypeDisk = TypeDiskTG.RemboursementELRETRA Then
                        sTitre = sTitre & "EXCEDENTS ELRETRA"
                    Else
                        sTitre = sTitre & "TROP-PERCUS"
                    End If
                    condFormule.Add("bPrelevement", False)
            End Select
            ' Both values are added explicitly, so the report always finds the key whichever
            ' format is in use.
            If _FormatDisk = FormatDiskTG.SEPA Then
                condFormule.Add("bFormatDiskTG_Sepa", True)
            Else
                condFormule.Add("bFormatDiskTG_Sepa", False)
            End If

            ' With no rows, the message is shown and no file is written. The earlier delete means
            ' no stale file is printed either.
            If ds Is Nothing OrElse ds.Tables(0).Rows.Count = 0 Then
                System.Windows.Forms.MessageBox.Show(rsg.GetString("frmRemboursement.MsgBoxAucuneDonnee"), System.Windows.Forms.Application.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
                Exit Try
            Else
                ds.WriteXml(sFic, XmlWriteMode.WriteSchema)
            End If

            If File.Exists(sFic) Then
                frmEtat.PrintEtat(numEtat, _EtabDisk_Id, sTitre, condFormule)
                frmEtat.ShowDialog()
                frmEtat.Dispose()
            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, System.Windows.Forms.Application.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try

        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Defaut)

    End Sub
#End Region

#Region "Editions du disquette TG"
    ''' <summary>
    ''' The format and type decide the state number and the Hashtable of header values handed to the
    ''' report. SEPA direct debits are printed up to twice: first the FRST sequence, then the RCUR
    ''' sequence, by jumping back to reecriture. Missing establishment data ends the method before
    ''' the wait cursor is set, so nothing needs resetting there.
    ''' </summary>
    Public Sub EditionDiskTG()
        Dim numEtat As Integer = 0

        Dim bXml As Boolean = False
        Dim iNbFRST As Integer = 0
        Dim dMntFRST As Double
        Dim iNbRCUR As Integer = 0
        Dim dMntRCUR As Double

        Dim dr As DataRow

        Dim cond As New Collections.Hashtable

        ' Every branch that prints reads establishment fields from this row. A Nothing row stops
        ' the method with a warning before any report is made.
        dr = GetConfigEtab()

        Select Case _FormatDisk
            Case FormatDiskTG.BDF, FormatDiskTG.GFC
                ' BDF and GFC share state 2013 and the same remitter keys: code, name, treasury
                ' number and NNE.
                numEtat = 2013
                'récupérer les infos concernant l'établissement
                If Not dr Is Nothing Then
                    'Le code remettant
                    cond.Add("CodeRemet", dr("EtabRib_Bdf_Remet"))
                    cond.Add("NomRemet", dr("EtabRib_Nom_Remet"))
                    cond.Add("NumTresor", dr("EtabRib_Num_Tresor"))
                    cond.Add("NumNNE", dr("EtabRib_Num_NNE"))
                Else
                    MessageBox.Show("Des données sont manquantes sur l'établissement", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return
                End If
                'En mode Prélèvement, la date de séance et la date de compensation sont les mêmes
                If _TypeDisk = TypeDiskTG.Prelevement OrElse _TypeDisk = TypeDiskTG.PrelevementELRETRA Then
                    ' For direct debits the report gets _DateCompens and _DateSeance separately;
                    ' for transfers, DateSeance is given _DateCompens as well.
                    cond.Add("DateComp", _DateCompens)
                    cond.Add("DateSeance", _DateSeance)
                    cond.Add("bPrelevement", True)
                Else
                    cond.Add("DateComp", _DateCompens)
                    cond.Add("DateSeance", _DateCompens)
                    cond.Add("bPrelevement", False)
                End If
            ' No values are set for this format, which leads to the early return below.
            Case FormatDiskTG.CFONB160
            Case FormatDiskTG.SEPA
                If _TypeDisk = TypeDiskTG.Prelevement OrElse _TypeDisk = TypeDiskTG.PrelevementELRETRA Then

                    ' State 2022 is used only for SEPA direct debits; SEPA transfers fall back to
                    ' 2013 further down.
                    numEtat = 2022

                    'récupérer les infos concernant l'établissement et la personne qui va recevoir l'argent
                    If Not dr Is Nothing Then
                        'Informations concernant l'Ultimate Creditor
                        cond.Add("UltimateCreditorName", dr("EtabInfos_Num_Etab").ToString & " - " & dr("Etab_Nom").ToString)
                        ' ToString turns a DBNull field into an empty string, so a missing IBAN or
                        ' name prints blank instead of throwing.
                        cond.Add("UltimateCreditorIban", dr("EtabRib_Iban").ToString)

                        ' Informations concernant l'établissement teneur de compte
                        cond.Add("CreditorName", dr("EtabTeneurCompte_Intitule").ToString)
                        cond.Add("CreditorIban", dr("EtabTeneurCompte_Iban").ToString)
                        cond.Add("Ics", dr("EtabRib_Ics").ToString)

                    Else
                        MessageBox.Show("Des données sont manquantes sur l'établissement", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return
                    End If

                    ' Select with no arguments returns every row. Each row needs a non-null
                    ' DiskTG_Sepa_SDD_Frst, because CBool on DBNull throws. Rows are split into
                    ' counts and totals by sequence type.
                    For Each drHote As DataRow In _dtHote.Select
                        ' bXml records that at least one FRST row exists, which decides whether
                        ' the first print is FRST or goes straight to RCUR. For example, rows FRST
                        ' 1000, FRST 500 and RCUR 250 give iNbFRST 2, dMntFRST 1500, iNbRCUR 1 and
                        ' dMntRCUR 250.
                        If CBool(drHote("DiskTG_Sepa_SDD_Frst")) Then
                            iNbFRST += 1
                            dMntFRST += drHote("DiskTG_Mnt")
                            bXml = True
                        Else
                            iNbRCUR += 1
                            dMntRCUR += drHote("DiskTG_Mnt")
                        End If
                    Next

                    ' The keys are added once, with FRST values. A later pass only overwrites
                    ' them, so the Hashtable never receives a duplicate Add.
                    cond.Add("SeqType", "FRST")
                    cond.Add("NbTransactions", iNbFRST)
                    cond.Add("MontantTotal", Convert.AmountToDecimal(dMntFRST))
                    cond.Add("PaymentInfId", sPaymentInfIdFrst)

                    cond.Add("DateComp", _DateCompens)
                    cond.Add("DateSeance", _DateSeance)

' The second pass jumps back here from after the print, with bXml set to False, so the block below
' swaps in the RCUR values.
reecriture:
                    'Opérations récurrentes
                    If Not bXml Then
                        ' The indexer is used instead of Add because the keys already exist, and
                        ' Add would throw. Without any FRST rows, this replacement happens before
                        ' the first and only print.
                        cond("SeqType") = "RCUR"
                        cond("NbTransactions") = iNbRCUR
                        cond("MontantTotal") = Convert.AmountToDecimal(dMntRCUR)
                        cond("PaymentInfId") = sPaymentInfIdRcur
                    End If
                Else
                    'Edition pour Virement (paiement) SEPA
                    numEtat = 2013
                    'récupérer les infos concernant l'établissement
                    If Not dr Is Nothing Then
                        'Le code remettant
                        cond.Add("CodeRemet", dr("EtabRib_Bdf_Remet"))
                        ' SEPA transfers use the same keys as BDF and GFC, including DateSeance
                        ' taken from _DateCompens.
                        cond.Add("NomRemet", dr("EtabRib_Nom_Remet"))
                        cond.Add("NumTresor", dr("EtabRib_Num_Tresor"))
                        cond.Add("NumNNE", dr("EtabRib_Num_NNE"))
                    Else
                        MessageBox.Show("Des données sont manquantes sur l'établissement", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return
                    End If
                    cond.Add("DateComp", _DateCompens)
                    cond.Add("DateSeance", _DateCompens)
                    cond.Add("bPrelevement", False)
                End If
        End Select
        ' CFONB160 leaves numEtat at 0, so nothing is printed for it.
        If numEtat = 0 Then Return

        ' The wait cursor is set only once a report will be produced. Every path after this point
        ' goes through finEdition, which restores it.
        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Attente)

        ' Control passes this declaration again on the second pass, so a new DataSet and a fresh
        ' copy of _dtHote are built each time. Both passes print every row; only the header values
        ' in cond differ.
        Dim ds As New DataSet

        'Edition de la disquette
        ds.Tables.Add(_dtHote.Copy)

        ' Both passes write the same "<numEtat>.xml" file, the second replacing the first after
        ' its report has been closed.
        Dim sFic As String = EditionDir & "\" & numEtat.ToString & ".xml"
        Dim _resources As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Message_TSCompta", GetType(Ressources.Ressources).Assembly)
        Dim frmEtat As New VELRELIA.Crystal.frmCrystal

        Try
            If File.Exists(sFic) Then File.Delete(sFic)
            ' An empty _dtHote skips any second pass, because finEdition lies after the
            ' second-pass test.
            If ds Is Nothing OrElse ds.Tables(0).Rows.Count = 0 Then
                System.Windows.Forms.MessageBox.Show(_resources.GetString("frmRemboursement.MsgBoxAucuneDonnee"), System.Windows.Forms.Application.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
                GoTo finEdition
            Else
                ds.WriteXml(sFic, XmlWriteMode.WriteSchema)
            End If

            If File.Exists(sFic) Then
                ' No title is passed; the report takes its headers only from the values in cond.
                frmEtat.PrintEtat(numEtat, _EtabDisk_Id, String.Empty, cond)
                frmEtat.ShowDialog()
                frmEtat.Dispose()
            End If

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, System.Windows.Forms.Application.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            ' After an error the second pass is skipped as well, so RCUR is not printed once FRST
            ' has failed.
            GoTo finEdition
        End Try

        ' A second pass happens only after a FRST print that succeeded, and only when RCUR rows
        ' exist. With the example counts above, FRST prints 2 rows totalling 1500, then RCUR
        ' prints 1 row totalling 250.
        If bXml AndAlso iNbRCUR > 0 Then
            bXml = False
            GoTo reecriture
        End If
' Every path that set the wait cursor ends here.
finEdition:
        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Defaut)

    End Sub
#End Region


    ''' <summary>
    ''' The method replaces _dtHote with an empty table, so any previous rows are lost. The other
    ''' methods read these columns by name, so renaming or retyping one here breaks them.
    ''' </summary>
    Private Sub InitDataTable()
        _dtHote = New DataTable("Hote")

        _dtHote.Columns.Add("Hote_Id", GetType(Integer))
        _dtHote.Columns.Add("Compte_Id", GetType(Integer))
        _dtHote.Columns.Add("Caution_Id", GetType(Integer))
        ' Amounts and balances are Integer columns; EditionDiskTG sums DiskTG_Mnt into Doubles
        ' before converting the totals.
        _dtHote.Columns.Add("DiskTG_Mnt", GetType(Integer))
        _dtHote.Columns.Add("HoteRib_Rib", GetType(String))
        _dtHote.Columns.Add("HoteRib_Iban", GetType(String))
        _dtHote.Columns.Add("HoteRib_Bic", GetType(String))
        _dtHote.Columns.Add("HoteRib_Titulaire", GetType(String))
        _dtHote.Columns.Add("EtabPayeur_Lib", GetType(String))
        _dtHote.Columns.Add("DiskTG_Solde_Avant", GetType(Integer))
        _dtHote.Columns.Add("DiskTG_Mnt_Degradation", GetType(Integer))
        _dtHote.Columns.Add("Creance_Id", GetType(Integer))
        _dtHote.Columns.Add("Source_Id", GetType(Integer))
        _dtHote.Columns.Add("TypeAvance_Id", GetType(Integer))
        _dtHote.Columns.Add("HoteRib_Code_Paiement", GetType(String)) 'importance pour les data complémentaires
        ' This flag splits SEPA direct debits into FRST and RCUR in EditionDiskTG. It must be
        ' filled, because CBool is applied to it.
        _dtHote.Columns.Add("DiskTG_Sepa_SDD_Frst", GetType(Boolean)) 'importance pour les data complémentaires

        'Informations uniquement pour le format SEPA
        _dtHote.Columns.Add("DiskTG_Sepa_NumReglement", GetType(Integer))
        ' The SEPA numbering columns are plain integers with no constraint; the table does not
        ' check their ranges.
        _dtHote.Columns.Add("DiskTG_Sepa_Jour", GetType(Integer))
        _dtHote.Columns.Add("DiskTG_Sepa_NumDuJour", GetType(Integer))

        'Informations supplémentaires pour éditer une disquette
        _dtHote.Columns.Add("Division_Divcod", GetType(String))
        _dtHote.Columns.Add("Regime_Lib", GetType(String))
        _dtHote.Columns.Add("Hote_NomPrenom", GetType(String))
    End Sub

#Region "Ecriture d'un fichier binaire"
    ''' <summary>
    ''' The method writes one file into the local Temp folder, checks it, and offers a save dialog
    ''' that copies or zips it. For SEPA direct debits it can run twice, jumping back to reprise:
    ''' first for ifs.oDoc, then for ifs.oDoc2. It returns False when the user declines after a
    ''' failed check, cancels a save dialog, or when any exception occurs; exceptions are swallowed.
    ''' </summary>
    Private Function WriteBinaryFile(ByVal Content As String, ByVal ifs As InfosFichierSepa, ByVal NumEtab As String) As Boolean
        Dim bProcess As Boolean = True
        Dim s As New SaveFileDialog
        Dim bProcessSecondFile As Boolean = True

        Dim oDocMultiFile As XmlDocument = Nothing
        ' The settlement number is put into the SEPA direct-debit file name, so each of the two
        ' files gets its own number.
        Dim iNumReglement As Integer = 0 'nécessaire pour récupérer les informations propre à SEPA et renommer le fichier complémentaire

        Try

' Each pass starts here and rebuilds fic from the base folder, so the second file does not inherit
' the first file's name.
reprise:

            'Sauvegarde du fichier dans le répertoire C:\VELRELIA\TEMP
            Dim fic As String = Variables.ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & "\Temp\"

            'Créer le répertoire temp si nécessaire
            If Not Directory.Exists(fic) Then Directory.CreateDirectory(fic)

            ' Non-SEPA formats name the file after NumEtab with a format extension; for example,
            ' "0123" with BDF gives "0123.bdf".
            Select Case _FormatDisk
                Case FormatDiskTG.GFC
                    fic = fic & NumEtab & ".gfc"
                Case FormatDiskTG.BDF
                    fic = fic & NumEtab & ".bdf"
                Case FormatDiskTG.CFONB160
                    fic = fic & NumEtab & ".cfonb160"
                Case FormatDiskTG.SEPA
                    ' A SEPA transfer is written as a single XML file from ifs.oDoc.
                    If Not ifs.bPrelevement Then
                        fic = fic & NumEtab & ".xml"
                        oDocMultiFile = ifs.oDoc
                    Else
                        If bProcessSecondFile Then
                            'Premier fichier : Opérations effectuées sur le RIB de l'établissement teneur de compte
                            'Deuxième fichier : Opérations à effectuer sur d'autres RIB (alternatif et/ou autre établissement teneur de compte)
                            If ifs.oDoc Is Nothing Then
                                ' When the first document is Nothing, the method goes straight to
                                ' the second, so only one dialog is shown.
                                bProcessSecondFile = False 'on passe tout de suite au deuxième fichier car le premier est vide
                                GoTo reprise
                            End If
                            oDocMultiFile = ifs.oDoc
                            iNumReglement = ifs.iNumReglement
                        Else
                            ' The second pass starts only when oDoc2 is not Nothing, so this
                            ' return is reached only if ifs changed in between.
                            If ifs.oDoc2 Is Nothing Then
                                'on ne passe jamais ici car le fichier s'il est vide il ne sera pas envoyé
                                Return True
                            End If
                            oDocMultiFile = ifs.oDoc2
                            iNumReglement = ifs.iNumReglement2
                        End If
                        fic = fic & IIf(ifs.bPrelevement, "Prelevements", "Virements")
                        ' In this branch IIf always gives "Prelevements". For example, NumEtab
                        ' "0123", number 7 and an ELRETRA type give
                        ' "Prelevements_0123_007_yyyyMMdd_elretra.xml", with today's date in place
                        ' of yyyyMMdd.
                        fic = fic & "_" & NumEtab & "_" & iNumReglement.ToString("000") & "_" & DateAndTime.Now.ToString("yyyyMMdd")
                        If (_TypeDisk = TypeDiskTG.PaiementSepareELRETRA Or _TypeDisk = TypeDiskTG.PrelevementELRETRA Or _TypeDisk = TypeDiskTG.RemboursementELRETRA) Then
                            fic = fic & "_elretra"
                        Else
                            fic = fic & "_ts"
                        End If
                        fic = fic & ".xml"
                    End If
            End Select
            ' The delete is needed because the binary path opens the file with FileMode.CreateNew,
            ' which throws if the file already exists.
            If File.Exists(fic) Then File.Delete(fic)

            'Format xml de la norme ISO20022
            If Not oDocMultiFile Is Nothing Then
                ' The XML is saved indented through the custom UTF-8 encoding; the Using block
                ' closes the file before validation reads it.
                Using writer As New XmlTextWriter(fic, New MyUTF8EncodingMajuscule(False))
                    writer.Formatting = Formatting.Indented
                    oDocMultiFile.Save(writer)
                End Using
                Select Case _FormatDisk
                    Case FormatDiskTG.GFC, FormatDiskTG.BDF, FormatDiskTG.CFONB160
                        'Pas de contrôle spécifique possible à ce stade
                    Case FormatDiskTG.SEPA
                        Dim sMsg As String = ""
                        ' When validation fails, the report window shows the message and the user
                        ' chooses; answering No returns False and nothing is offered for saving.
                        If Not Validate.IsValidXmlSelonSchemaIncorpore(fic, sMsg) Then
                            Dim rpt As New [Global].clsRapport, frm As New Forms.frmRapport
                            frm.Succes = False
                            rpt.Add(sMsg, Drawing.Color.Red)
                            frm.AfficheRapport(rpt.Rtf, True)

                            'Fichier Msg non conforme au fichier xsd => le fichier ne doit pas être envoyé
                            Dim sMessage As String = "Des anomalies ont été détectées dans le fichier généré."
                            sMessage = sMessage & ControlChars.CrLf & ControlChars.CrLf & "Voulez-vous continuer quand même ?" & ControlChars.CrLf
                            If MessageBox.Show(sMessage, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then Return False
                        End If
                    Case Else
                End Select

            Else
                ' Encoding.Default is the system ANSI code page, so each character of Content
                ' becomes one byte; this is what the length checks below rely on.
                Dim binWriter As New BinaryWriter(File.Open(fic, FileMode.CreateNew), Encoding.Default)

                binWriter.Write(Content.ToCharArray())
                binWriter.Close()

                Dim ficInfo As New FileInfo(fic)

                Select Case _FormatDisk
                    Case FormatDiskTG.GFC, FormatDiskTG.BDF
                        ' Record lengths are enforced only as a warning. For example, 3 records of
                        ' 240 bytes give 720 bytes and pass, while 721 bytes asks the user whether
                        ' to continue.
                        If ficInfo.Length Mod 240 <> 0 Then
                            Dim sMsg As String = "La taille du fichier n'est pas correcte (" & ficInfo.Length & " octets)."
                            sMsg = sMsg & ControlChars.CrLf & "Elle doit être un multiple de 240."
                            sMsg = sMsg & ControlChars.CrLf & ControlChars.CrLf & "Voulez-vous continuer quand même ?" & ControlChars.CrLf
                            If MessageBox.Show(sMsg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then Return False
                        End If
                    Case FormatDiskTG.CFONB160
                        ' Same check with a 162-byte unit: 324 bytes pass, 325 bytes prompt.
                        If ficInfo.Length Mod 162 <> 0 Then
                            Dim sMsg As String = "La taille du fichier n'est pas correcte (" & ficInfo.Length & " octets)."
                            sMsg = sMsg & ControlChars.CrLf & "Elle doit être un multiple de 162."
                            sMsg = sMsg & ControlChars.CrLf & ControlChars.CrLf & "Voulez-vous continuer quand même ?" & ControlChars.CrLf
                            If MessageBox.Show(sMsg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then Return False
                        End If
                    Case FormatDiskTG.SEPA
                End Select

            End If

            'Sauvegarder le fichier 
            If _CompresserZip Then
                ' With zipping on, the suggested name keeps the base name and takes a .zip
                ' extension.
                s.FileName = Path.GetFileNameWithoutExtension(fic) & ".zip"
                s.Filter = "Fichier compressé (*.zip)|*.zip"
                s.DefaultExt = "zip"
            Else
                s.FileName = Path.GetFileName(fic)
                Select Case _FormatDisk
                    Case FormatDiskTG.GFC
                        s.Filter = "Fichier de paiement pour GFC (*.gfc)|*.gfc"
                        s.DefaultExt = "gfc"
                    Case FormatDiskTG.BDF
                        s.Filter = "Fichier Trésorerie Générale (*.bdf)|*.bdf"
                        s.DefaultExt = "bdf"
                    Case FormatDiskTG.CFONB160
                        s.Filter = "Fichier d'ordres CFONB 160 car. (*.cfonb160)|*.cfonb160"
                        s.DefaultExt = "cfonb160"
                    Case FormatDiskTG.SEPA
                        s.Filter = "Fichier d'ordres SEPA (*.xml)|*.xml"
                        s.DefaultExt = "xml"
                    Case Else
                End Select
            End If
            s.AddExtension = True
            If s.ShowDialog = DialogResult.OK Then
                ' When the user picks the temp path itself, nothing is copied or zipped, because
                ' the file is already there. The comparison ignores case.
                If fic.ToUpper <> s.FileName.ToUpper Then
                    If _CompresserZip Then
                        Dim oZip As New IO.ZIP
                        oZip.ZipFile(fic, s.FileName)
                    Else
                        File.Copy(fic, s.FileName, True)
                    End If
                End If
                'Si fichier virement multi fichiers, le premier fichier peut être vide mais pas le deuxième qui lui sera envoyé
                If bProcessSecondFile AndAlso Not oDocMultiFile Is Nothing AndAlso Not ifs.oDoc2 Is Nothing Then
                    'le fichier est valide, on passe au deuxième 
                    bProcessSecondFile = False
                    ' This condition is still true after the first file of a set is saved. The
                    ' jump back with the flag cleared makes the next pass write oDoc2 under its
                    ' own settlement number.
                    GoTo reprise
                End If
            Else
                ' Cancelling either dialog makes the method return False, even when a first file
                ' was already saved.
                bProcess = False
            End If


            ' True means every file of this call was saved and any failed check was confirmed by
            ' the user.
            Return bProcess
        Catch ex As Exception
            ' Any I/O, XML or zip error gives False with no message, so the caller cannot tell an
            ' error from a cancel.
            Return False
        End Try

    End Function
#End Region

End Class
