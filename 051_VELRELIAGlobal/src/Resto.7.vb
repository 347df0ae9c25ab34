' Records one restaurant pass for a guest. It writes accounting lines to TSC_Journal and one
' linked row to TSC_JournalResto, all built as SQL text and sent through the BddNpgsql connection.
' A paid pass first takes a piece number and may apply matching aid rows from HoteAide. It then
' credits the full price to the class 7 account and debits what is left to the class 4 account. A
' free pass writes a single line with no account; in both cases the last kept journal id is what
' the resto row points to and what the caller gets back.
Imports VELRELIA.Database
Imports VELRELIA.Conversion
Imports System.Resources

Partial Public Class Resto

#Region "Fonctions Privées"

    ''' <summary>
    ''' Returns True once the resto row is written and False at the first failing step; rows
    ''' inserted before that step are not undone by this method. _MessageErreur only decides whether
    ''' database errors are also shown in a message box. On success Journal_Id holds the id of the
    ''' account 4 line for a paid pass, or of the single line for a free pass. Amounts are integers
    ''' and pass through Convert.AmountToDecimal only for report text.
    ''' </summary>
    Public Shared Function SavePassageSelf(ByVal _BDD As BddNpgsql, ByVal _MessageErreur As Boolean, ByVal _Hote_Id As Integer _
                                , ByVal _Acte As Acte, ByVal _Usage As Usage, ByVal _Prix_Montant As Integer _
                                , ByVal _Date_Passage As Date, ByVal _Hote_Mode As Mode, ByVal _Regime_Id As Integer, ByVal _Num_Borne As Integer _
                                , ByVal _Compte_Id4 As Integer, ByVal _Compte_Id7 As Integer, ByVal _Solde As Integer _
                                , ByVal _Tarif_Num_Tarif As String, ByVal _Tarif_Lib As String, ByVal _Anomalie As Long _
                                , ByVal _Detail As String, ByVal _Local As Boolean, ByVal _NumSerie As String, ByVal _Aide As Boolean _
                                , ByVal _Forfait_Module As Integer, ByVal _DebitMajoration As Boolean, Optional ByRef Journal_Id As Integer = 0 _
                                , Optional ByVal _Num_Ticket As Integer = -1, Optional ByVal _Num_Service As Integer = -1 _
                                , Optional ByVal _PltStd As Boolean = False _
                                , Optional ByVal _Rapport As clsRapport = Nothing) As Boolean

        ' --------------------------------------------------------------------------------------------
        '
        ' Objet     : Insertion des passages de l'hébergé concerné en précisant le prix Self
        '
        ' --------------------------------------------------------------------------------------------

#Region "Variables Locales"

        ' ----- Déclaration des variables DataSet
        Dim dsAide As New DataSet
        Dim Etab_Id As Integer = 0
        Dim dsValeurs As DataSet

        ' ----- Déclaration des variables Integer
        Dim TotalAide As Integer = 0

        ' ----- Déclaration des variables String
        Dim SQL As String
        Dim Message As String

        ' ----- Déclaration des variables Integer
        Dim NumPiece As Integer

#End Region
        ' One DataSet receives every NextId result, and each use reads row 0 of table 0 right
        ' after the call that filled it.
        dsValeurs = New DataSet

        ' Without a report passed in, all messages go to the shared Variables.Rapport.
        If _Rapport Is Nothing Then
            _Rapport = Variables.Rapport
        End If

        ' ----- Est ce que la date du jour correspond à un bit spécifique ?
        If _Hote_Mode = Mode.Argent _
            OrElse (_Hote_Mode = Mode.ForfaitModule AndAlso Convert.IsBitTrue(_Forfait_Module, _Date_Passage.DayOfWeek + 1)) _
            OrElse (_Acte = Acte.Cafeteria AndAlso _Prix_Montant > 0) Then

            ' ----- Debug
            Debug.Print("Passage payant")

            ' This branch runs for a paid pass. That is money mode, a module package whose bit for
            ' the passage weekday is set, or a cafeteria act with a positive price. The bit
            ' position is DayOfWeek + 1, so Sunday gives 1, Monday 2 and Saturday 7. Before
            ' anything is written, the two accounts must differ, since the same pass credits one
            ' and debits the other.
            If _Compte_Id4 = _Compte_Id7 Then
                Message = "Impossible d'enregistrer le passage." & vbCrLf _
                    & "Les comptes de classe 4 et 7 sont identiques (=" & _Compte_Id4 & ")"
                If _MessageErreur Then
                    MessageBox.Show(Message,
                                    Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                ' The refusal reaches the report in red whatever _MessageErreur says.
                _Rapport.Add(Message, Color.Red)
                Return False
            End If

            ' ----- Récupération du numéro de la pièce
            If Not _BDD.ExecuteStoredProcedure("SELECT NextValeur('Journal_Piece')", dsAide, False) Then
                If _MessageErreur Then
                    MessageBox.Show(_BDD.ErrorMessage,
                                    Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                Return False
            End If
            ' One piece number is shared by every aid line and both account lines of this pass,
            ' which ties them into one entry.
            NumPiece = CInt(dsAide.Tables(0).Rows(0)(0))


            ' Aid is only considered when application entry 4 is active and the caller asked for
            ' it; otherwise TotalAide stays 0 and the full price is debited to account 4.
            If Variables.ListAppli(4).IsActivate And _Aide Then

                ' Aid rows are searched only when Data.GetTotalAide for this guest, usage and date
                ' does not exceed the price: with a price of 350 and a total of 400, no aid is
                ' applied.
                If Data.GetTotalAide(_Hote_Id, _Usage, _Date_Passage) <= _Prix_Montant Then

                    ' ----- Constitution de la requete
                    SQL = "SELECT * "
                    SQL = SQL & "FROM HoteAide "
                    ' Values are concatenated straight into the text. The date filter keeps aids
                    ' that started on or before the passage day and either have no end or end on
                    ' or after it.
                    SQL = SQL & "WHERE Hote_Id = " & _Hote_Id & " "
                    SQL = SQL & "AND Aide_Usage = " & _Usage & " "
                    SQL = SQL & "AND HoteAide_Date_Debut <= " & Convert.ToDateBDD(_Date_Passage.ToShortDateString) & " "
                    SQL = SQL & "AND (HoteAide_Date_Fin IS Null "
                    SQL = SQL & "OR HoteAide_Date_Fin >= " & Convert.ToDateBDD(_Date_Passage.ToShortDateString) & ") "

                    ' ----- Recuperation des aides susceptibles d'etre attribuees
                    dsAide = New DataSet
                    If Not _BDD.ExecuteSelect(SQL, "Liste", dsAide) Then
                        If _MessageErreur Then
                            MessageBox.Show(_BDD.ErrorMessage, _
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                        Return False
                    End If

                    Dim drAide As DataRow = Nothing

                    Dim NbPassages As Integer = 0

                    ' ----- Lecture des aides
                    If dsAide.Tables(0).Rows.Count > 0 Then
                        Etab_Id = CInt(dsAide.Tables(0).Rows(0)("Etab_Id"))
                        ' Counts passes from the meal's start time on the passage day up to this
                        ' pass. A non-zero count means the guest already passed in this meal, so
                        ' no aid is given a second time. With no aid rows the count stays 0, and
                        ' the loop below has nothing to read.
                        NbPassages = GetNbPassages(_Hote_Id, _Acte, _Usage, _
                                               VELRELIA.DateTime.DateTime.GetDateTime(_Date_Passage, GetHeureDebutRepas(_Usage)), _Date_Passage)
                    End If


                    ' ----- S'il ne repas restant, on recherche une aide
                    If NbPassages = 0 Then

                        ' An aid is skipped while the guest's passes over the aid's own period
                        ' stay below HoteAide_Nb_Repas_Seuil: a threshold of 5 with 3 passes skips
                        ' it. It is also skipped when the total already granted over that period
                        ' plus this aid exceeds HoteAide_Montant_Max: 900 + 150 > 1000 skips it. A
                        ' null threshold or maximum turns that check off. A missing end date is
                        ' passed as Nothing to the pass count and as
                        ' Convert.RetourDbNull.DateFuture to the granted total.
                        For Each drAide In dsAide.Tables(0).Rows

                            ' ----- Controle le nombre de passages restants
                            If Not IsDBNull(drAide("HoteAide_Nb_Repas_Seuil")) _
                                AndAlso GetNbPassages(_Hote_Id, _Acte, _Usage,
                                                      CDate(drAide("HoteAide_Date_Debut")),
                                                      CDate(IIf(IsDBNull(drAide("HoteAide_Date_Fin")), Nothing, drAide("HoteAide_Date_Fin")))) _
                                                      < drAide("HoteAide_Nb_Repas_Seuil") Then Continue For

                            ' ----- Controle le montant attribué par seuil
                            If Not IsDBNull(drAide("HoteAide_Montant_Max")) AndAlso
                                Journal.GetTotalAide(CInt(drAide("Aide_Id")), CInt(drAide("Hote_Id")),
                                                        CDate(drAide("HoteAide_Date_Debut")),
                                                        CDate(Convert.SiDbNull(drAide("HoteAide_Date_Fin"), Convert.RetourDbNull.DateFuture))) _
                                                        + drAide("Aide_Mnt_Aide") > drAide("HoteAide_Montant_Max") Then Continue For

                            ' ----- Enregistre le journal de crédit spécifique au plafond aide
                            If Not _BDD.ExecuteStoredProcedure("SELECT NextId('TSC_Journal')", dsValeurs, False) Then
                                If _MessageErreur Then
                                    MessageBox.Show(_BDD.ErrorMessage,
                                                    Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End If
                                Return False
                            End If
                            ' Each aid line gets its own id, read before the insert. Journal_Id is
                            ' overwritten later by the account 4 line, so an aid line is never the
                            ' id returned.
                            Journal_Id = CInt(dsValeurs.Tables(0).Rows(0)(0))
                            SQL = "INSERT INTO TSC_Journal "
                            ' On an aid line the aid amount sits in Journal_Mnt_Debit, against the
                            ' aid's own Compte_Id and Aide_Id. Credit, VAT rate and prior balance
                            ' are left null.
                            SQL = SQL & "(Journal_Id, Hote_Id, Journal_User, Journal_Piece, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Journal_Mnt_Credit, Journal_Taux_Tva, Journal_Solde_Avant, Journal_Mode, Journal_Anomalie, Journal_Acte, Journal_Detail, Journal_Mnt_Debit, Journal_Date_Heure, Journal_Date_Heure_Action, Compte_Id, Aide_Id, Regime_Id, Journal_Local, Journal_Num_Serie, Journal_Passage_Ok) "
                            SQL = SQL & "VALUES ("
                            SQL = SQL & Journal_Id & ", "
                            SQL = SQL & _Hote_Id & ", "
                            SQL = SQL & Convert.ToTxtBDD(Variables.User_Nom) & ", "
                            SQL = SQL & NumPiece & ", "
                            SQL = SQL & ToValeurBDD(_Tarif_Num_Tarif) & ", "
                            SQL = SQL & Convert.ToTxtBDD(_Tarif_Lib) & ", "
                            SQL = SQL & _Usage & ", "
                            SQL = SQL & "Null, "
                            SQL = SQL & "Null, "
                            SQL = SQL & "Null, "
                            SQL = SQL & _Hote_Mode & ", "
                            ' An anomaly of zero is stored as null; any other value is written as
                            ' is. The same rule is used on every line of this method.
                            If _Anomalie = 0 Then
                                SQL = SQL & "Null, "
                            Else
                                SQL = SQL & _Anomalie & ", "
                            End If
                            SQL = SQL & _Acte & ", "
                            SQL = SQL & Convert.ToTxtBDD(_Detail) & ", "
                            SQL = SQL & drAide("Aide_Mnt_Aide") & ", "
                            ' Journal_Date_Heure takes the current time while
                            ' Journal_Date_Heure_Action takes the passage date. Both go through
                            ' Convert.ToDateBDD from their ToString text.
                            SQL = SQL & Convert.ToDateBDD(Now.ToString) & ", "
                            SQL = SQL & Convert.ToDateBDD(_Date_Passage.ToString) & ", "
                            SQL = SQL & drAide("Compte_Id") & ", "
                            SQL = SQL & drAide("Aide_Id") & ", "
                            ' A regime of zero means none and is written as null, here and on the
                            ' other lines.
                            If _Regime_Id = 0 Then
                                SQL = SQL & "Null, "
                            Else
                                SQL = SQL & _Regime_Id & ", "
                            End If
                            ' The Boolean concatenates as the text True or False.
                            SQL = SQL & _Local & ", "
                            SQL = SQL & ToValeurBDD(_NumSerie) & ", "
                            SQL = SQL & "True "
                            SQL = SQL & ")"
                            If Not _BDD.ExecuteInsert(SQL, False) Then
                                If _MessageErreur Then
                                    MessageBox.Show(_BDD.ErrorMessage,
                                                    Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End If
                                ' The failure line names the aid amount that could not be written.
                                _Rapport.Add(rmErreur.GetString("InsertAideJournalKo") & " (" & Convert.AmountToDecimal(drAide("Aide_Mnt_Aide")) & ")", Color.Red)
                                Return False
                            End If

                            _Rapport.Add(rmErreur.GetString("InsertAideJournalOk") & " (" & Convert.AmountToDecimal(drAide("Aide_Mnt_Aide")) & ")")
                            ' TotalAide sums only the aids actually written, so aids of 100 and
                            ' 150 give 250. That sum is later taken off the account 4 debit.
                            TotalAide = TotalAide + drAide("Aide_Mnt_Aide")

                        Next drAide
                    Else
                        ' An earlier pass in the same meal means no aid at all for this one.
                        TotalAide = 0
                    End If

                Else
                    TotalAide = 0
                End If

            Else
                TotalAide = 0
            End If

            ' ----- Récupération du tarif self
            If TotalAide <> 0 Then
                ' When some aid was written and the act is not cafeteria, Data.GetTarif is called
                ' for the self tariff with _Prix_Montant as its last argument. This happens before
                ' that price is written to the account 7 and account 4 lines.
                If _Acte <> Acte.Cafeteria Then
                    Data.GetTarif(_Hote_Id, Data.GetAppli(_Acte), _Usage, _Num_Borne, 0, "", _Prix_Montant)
                End If
            End If

            ' ----- Enregistrement du journal de débit au compte 7 pour la prestation du service
            SQL = "INSERT INTO TSC_Journal "
            ' On the account 7 line the full price goes to Journal_Mnt_Credit, and debit, VAT and
            ' prior balance stay null.
            SQL = SQL & "(Journal_Id, Hote_Id, Journal_User, Journal_Piece, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Journal_Mnt_Credit, Journal_Taux_Tva, Journal_Solde_Avant, Journal_Mode, Journal_Anomalie, Journal_Acte, Journal_Detail, Journal_Mnt_Debit, Journal_Date_Heure, Journal_Date_Heure_Action, Compte_Id, Aide_Id, Regime_Id, Journal_Local, Journal_Num_Serie, Journal_Passage_Ok) "
            SQL = SQL & "VALUES ("
            ' The id is generated inside the statement and is not read back, so Journal_Id still
            ' holds its earlier value at this point.
            SQL = SQL & "NextId('TSC_Journal'), "
            SQL = SQL & _Hote_Id & ", "
            SQL = SQL & Convert.ToTxtBDD(Variables.User_Nom) & ", "
            SQL = SQL & NumPiece & ", "
            SQL = SQL & ToValeurBDD(_Tarif_Num_Tarif) & ", "
            SQL = SQL & Convert.ToTxtBDD(_Tarif_Lib) & ", "
            SQL = SQL & _Usage & ", "
            SQL = SQL & _Prix_Montant & ", "
            SQL = SQL & "Null, "
            SQL = SQL & "Null, "
            SQL = SQL & _Hote_Mode & ", "
            If _Anomalie = 0 Then
                SQL = SQL & "Null, "
            Else
                SQL = SQL & _Anomalie & ", "
            End If
            SQL = SQL & _Acte & ", "
            SQL = SQL & Convert.ToTxtBDD(_Detail) & ", "
            SQL = SQL & "Null, "
            SQL = SQL & Convert.ToDateBDD(Now.ToString) & ", "
            SQL = SQL & Convert.ToDateBDD(_Date_Passage.ToString) & ", "
            SQL = SQL & _Compte_Id7 & ", "
            SQL = SQL & "Null, "
            If _Regime_Id = 0 Then
                SQL = SQL & "Null, "
            Else
                SQL = SQL & _Regime_Id & ", "
            End If
            SQL = SQL & _Local & ", "
            SQL = SQL & ToValeurBDD(_NumSerie) & ", "
            SQL = SQL & "True "
            SQL = SQL & ")"
            If Not _BDD.ExecuteInsert(SQL, False) Then
                If _MessageErreur Then
                    MessageBox.Show(_BDD.ErrorMessage,
                                    Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                _Rapport.Add(rmErreur.GetString("InsertPassageJournalCpt7Ko") & " (" & Convert.AmountToDecimal(_Prix_Montant) & ")", Color.Red)
                Return False
            End If

            ' ----- Enregistrement du journal de débit au compte 4 pour la prestation du service
            If Not _BDD.ExecuteStoredProcedure("SELECT NextId('TSC_Journal')", dsValeurs, False) Then
                If _MessageErreur Then
                    MessageBox.Show(_BDD.ErrorMessage,
                                    Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                Return False
            End If
            ' This is the id that is kept: the resto row below links to the account 4 line, and
            ' the caller receives it through Journal_Id.
            Journal_Id = CInt(dsValeurs.Tables(0).Rows(0)(0))
            SQL = "INSERT INTO TSC_Journal "
            SQL = SQL & "(Journal_Id, Hote_Id, Journal_User, Journal_Piece, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Journal_Mnt_Credit, Journal_Taux_Tva, Journal_Solde_Avant, Journal_Mode, Journal_Anomalie, Journal_Acte, Journal_Detail, Journal_Mnt_Debit, Journal_Date_Heure, Journal_Date_Heure_Action, Compte_Id, Aide_Id, Regime_Id, Journal_Local, Journal_Num_Serie, Journal_Passage_Ok) "
            SQL = SQL & "VALUES ("
            SQL = SQL & Journal_Id & ", "
            SQL = SQL & _Hote_Id & ", "
            SQL = SQL & Convert.ToTxtBDD(Variables.User_Nom) & ", "
            SQL = SQL & NumPiece & ", "
            SQL = SQL & ToValeurBDD(_Tarif_Num_Tarif) & ", "
            SQL = SQL & Convert.ToTxtBDD(_Tarif_Lib) & ", "
            SQL = SQL & _Usage & ", "
            SQL = SQL & "Null, "
            SQL = SQL & "Null, "
            ' Only the account 4 line records the balance before the pass, taken from _Solde.
            SQL = SQL & _Solde & ", "
            SQL = SQL & _Hote_Mode & ", "
            If _Anomalie = 0 Then
                SQL = SQL & "Null, "
            Else
                SQL = SQL & _Anomalie & ", "
            End If
            SQL = SQL & _Acte & ", "
            SQL = SQL & Convert.ToTxtBDD(_Detail) & ", "
            ' The guest is debited the price less the aids. A price of 400 with 250 of aid debits
            ' 150; with no aid the whole 400 is debited.
            SQL = SQL & _Prix_Montant - TotalAide & ", "
            SQL = SQL & Convert.ToDateBDD(Now.ToString) & ", "
            SQL = SQL & Convert.ToDateBDD(_Date_Passage.ToString) & ", "
            SQL = SQL & _Compte_Id4 & ", "
            SQL = SQL & "Null, "
            If _Regime_Id = 0 Then
                SQL = SQL & "Null, "
            Else
                SQL = SQL & _Regime_Id & ", "
            End If
            SQL = SQL & _Local & ", "
            SQL = SQL & ToValeurBDD(_NumSerie) & ", "
            SQL = SQL & "True "
            SQL = SQL & ")"
            If Not _BDD.ExecuteInsert(SQL, False) Then
                If _MessageErreur Then
                    MessageBox.Show(_BDD.ErrorMessage,
                                    Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                ' The report shows the net amount that failed, matching the value in the
                ' statement.
                _Rapport.Add(rmErreur.GetString("InsertPassageJournalCpt4Ko") & " (" & Convert.AmountToDecimal(_Prix_Montant - TotalAide) & ")", Color.Red)
                Return False
            End If

        Else

            ' ----- Debug
            Debug.Print("Passage gratuit")

            ' ----- Récupération de l'identifiant du journal
            If Not _BDD.ExecuteStoredProcedure("SELECT NextId('TSC_Journal')", dsValeurs, False) Then
                If _MessageErreur Then
                    MessageBox.Show(_BDD.ErrorMessage,
                                    Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                Return False
            End If
            ' A free pass writes one line only: no piece, no tariff number, an empty label, no
            ' amounts and no account. It traces the pass without moving money.
            Journal_Id = CInt(dsValeurs.Tables(0).Rows(0)(0))

            SQL = "INSERT INTO TSC_Journal "
            SQL = SQL & "(Journal_Id, Hote_Id, Journal_User, Journal_Piece, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Journal_Mnt_Credit, Journal_Taux_Tva, Journal_Solde_Avant, Journal_Mode, Journal_Anomalie, Journal_Acte, Journal_Detail, Journal_Mnt_Debit, Journal_Date_Heure, Journal_Date_Heure_Action, Compte_Id, Aide_Id, Regime_Id, Journal_Local, Journal_Num_Serie, Journal_Passage_Ok) "
            SQL = SQL & "VALUES ("
            SQL = SQL & Journal_Id & ", "
            SQL = SQL & _Hote_Id & ", "
            SQL = SQL & Convert.ToTxtBDD(Variables.User_Nom) & ", "
            SQL = SQL & "Null, "
            SQL = SQL & "Null, "
            SQL = SQL & "'', "
            SQL = SQL & _Usage & ", "
            SQL = SQL & "Null, "
            SQL = SQL & "Null, "
            SQL = SQL & "Null, "
            SQL = SQL & _Hote_Mode & ", "
            If _Anomalie = 0 Then
                SQL = SQL & "Null, "
            Else
                SQL = SQL & _Anomalie & ", "
            End If
            SQL = SQL & _Acte & ", "
            SQL = SQL & Convert.ToTxtBDD(_Detail) & ", "
            SQL = SQL & "Null, "
            SQL = SQL & Convert.ToDateBDD(Now.ToString) & ", "
            SQL = SQL & Convert.ToDateBDD(_Date_Passage.ToString) & ", "
            SQL = SQL & "Null, "
            SQL = SQL & "Null, "
            If _Regime_Id = 0 Then
                SQL = SQL & "Null, "
            Else
                SQL = SQL & _Regime_Id & ", "
            End If
            SQL = SQL & _Local & ", "
            SQL = SQL & ToValeurBDD(_NumSerie) & ", "
            SQL = SQL & "True "
            SQL = SQL & ")"
            If Not _BDD.ExecuteInsert(SQL, False) Then
                If _MessageErreur Then
                    MessageBox.Show(_BDD.ErrorMessage,
                                    Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                _Rapport.Add(rmErreur.GetString("InsertPassageJournalForfaitKo"), Color.Red)
                Return False
            End If

        End If

        ' ----- Enregistrement du passage
        SQL = "INSERT INTO TSC_JournalResto "
        ' The resto row links to whichever Journal_Id was kept last: the account 4 line on a paid
        ' pass, or the single line on a free pass.
        SQL = SQL & "(JournalResto_Id, Journal_Id, JournalResto_Borne, JournalResto_Tag, JournalResto_Cft_Service, JournalResto_Cft_Ticket, JournalResto_Cft_Plateau, JournalResto_Lib_Tarif, JournalResto_Mnt_Tarif) "
        SQL = SQL & "VALUES ("
        SQL = SQL & "NextId('TSC_JournalResto'), "
        SQL = SQL & Journal_Id & ", "
        SQL = SQL & _Num_Borne & ", "
        SQL = SQL & "'', "
        ' Cafeteria passes store the ticket number and mark a standard tray with True, null
        ' otherwise. Other acts leave all three cafeteria columns null.
        If _Acte = Acte.Cafeteria Then
            SQL = SQL & "Null, "
            SQL = SQL & _Num_Ticket & ", "
            If _PltStd Then
                SQL = SQL & "True, "
            Else
                SQL = SQL & "Null, "
            End If
        Else
            SQL = SQL & "Null, "
            SQL = SQL & "Null, "
            SQL = SQL & "Null, "
        End If
        SQL = SQL & Convert.ToTxtBDD(_Tarif_Lib) & ", "
        ' JournalResto_Mnt_Tarif keeps the gross price, not the price net of aid.
        SQL = SQL & _Prix_Montant & " "
        SQL = SQL & ")"
        If Not _BDD.ExecuteInsert(SQL, False) Then
            If _MessageErreur = True Then
                MessageBox.Show(_BDD.ErrorMessage,
                                Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            _Rapport.Add(rmErreur.GetString("InsertPassageRestoKo"), Color.Red)
            Return False
        End If

        ' The surcharge is attempted only after the pass is fully recorded. If it fails, a red
        ' report line is added but the method still returns True.
        If _DebitMajoration AndAlso
            Not SaveMajoration(_Hote_Id, _Prix_Montant, _Usage, _Date_Passage,
                      _Compte_Id4, _Compte_Id7, _Anomalie, _Detail, _Local, _NumSerie, _Rapport) Then
            _Rapport.Add(rmErreur.GetString("InsertMajorationKo"), Color.Red)
        End If
        ' The amount reported is the price less any aid written, so 400 with 250 of aid shows the
        ' decimal form of 150.
        _Rapport.Add(rmErreur.GetString("InsertPassageRestoOk") & " (" & IIf(TotalAide = 0, Convert.AmountToDecimal(_Prix_Montant), Convert.AmountToDecimal(_Prix_Montant - TotalAide)) & ")")

        ' -----
        Return True

    End Function

    ''' <summary>
    ''' Turns the literal text Null, in any letter case, into an SQL null, and quotes everything
    ''' else with Convert.ToTxtBDD. So "null" gives Null, while "A12" gives the quoted text.
    ''' </summary>
    Private Shared Function ToValeurBDD(ByVal _Valeur As String) As String
        If String.Equals(_Valeur, "Null", StringComparison.OrdinalIgnoreCase) Then
            Return "Null"
        End If
        Return Convert.ToTxtBDD(_Valeur)
    End Function

#End Region

End Class
