' Reads and writes the price, meal-aid, deletion-status, presence and archive data kept in the
' database, each shared method building its own SQL text and running it through BDD. Price lookups
' filter the price rows by host or tariff, application and usage, then keep the first row whose
' Prix_Borne mask accepts the terminal number. GetTotalAide adds up the aid amounts a host can
' receive on a day, and GetTypeSuppression runs its checks in a fixed order to choose between
' NonSupprimable, Archivage and Suppression. On a query failure most methods show BDD.ErrorMessage
' in a message box and return a neutral value (0, -1, False or NonSupprimable); InsererTarif
' instead hands the error to GererRetourErreur.
Imports VELRELIA.Message
Imports VELRELIA.Validation
Imports VELRELIA.Conversion
Imports VELRELIA.Config
Imports VELRELIA.DateTime

Partial Public Class Data

#Region "Type et Enum"
    ''' <summary>
    ''' Deletion level of a host as returned by GetTypeSuppression; the last six names are aliases
    ''' holding the same three values, so for example Totale = Suppression compares True.
    ''' </summary>
    Public Enum TypeSuppression
        NonSupprimable
        Archivage
        Suppression
        ' Noms employés par 074 (autre version de l'énumération)
        Aucun = NonSupprimable
        Impossible = NonSupprimable
        Partielle = Archivage
        Complete = Suppression
        Totale = Suppression
        Definitive = Suppression
    End Enum

#End Region

#Region "Fonctions Statiques"

    ' Traitement Tarif

    Public Shared Sub GetTarif(ByVal _Hote_Id As Integer, ByVal _Appli_Id As Appli, ByVal _Usage As Usage, ByVal _Num_Borne As Integer, ByRef _Tarif_Num_Tarif As Integer, ByRef _Tarif_Lib As String, ByRef _Prix_Montant As Integer, ByRef _Tarif_Id As Integer)
        ' Usage.Tous leaves out the usage filter, so rows of every usage are scanned and the first
        ' one that matches the terminal wins.
        Dim Sql As String = "SELECT * "
        Sql += "FROM HoteTarifPrix "
        Sql += "WHERE Hote_Id = " & _Hote_Id & " "
        Sql += "AND Appli_Id = " & _Appli_Id & " "
        If _Usage <> Usage.Tous Then Sql += "AND Prix_Usage = " & _Usage & " "
        Dim ListeTarif As DataSet = New DataSet
        If Not BDD.ExecuteSelect(Sql, "Liste", ListeTarif) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' The ByRef outputs are written only when a row matches, so on no match or on a query
        ' error the caller keeps the values it passed in.
        If ListeTarif.Tables(0).Rows.Count > 0 Then
            For Each Ligne As DataRow In ListeTarif.Tables(0).Rows
                Dim Prix_Borne As Integer = Convert.SiDbNull(Ligne.Item("Prix_Borne"), RetourDbNull.Zero)
                ' Rows come back in the order the database returns them; the loop stops at the
                ' first row whose Prix_Borne mask accepts _Num_Borne, and a null mask reads as 0.
                If Convert.IsBitTrue(Prix_Borne, _Num_Borne) Then
                    _Tarif_Id = Convert.SiDbNull(Ligne.Item("Tarif_Id"), RetourDbNull.Zero)
                    _Tarif_Num_Tarif = Convert.SiDbNull(Ligne.Item("Tarif_Num_Tarif"), RetourDbNull.Zero)
                    _Tarif_Lib = Convert.SiDbNull(Ligne.Item("Tarif_Lib"), RetourDbNull.EmptyString)
                    _Prix_Montant = Convert.SiDbNull(Ligne.Item("Prix_Montant"), RetourDbNull.Zero)
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns the Tarif_Id of the first tariff whose label equals Tarif_Lib, or -1 when there is
    ''' none or when the query fails; Connect is passed through to BDD.ExecuteSelect unchanged.
    ''' </summary>
    Public Shared Function GetTarifId(ByVal Tarif_Lib As String, Optional ByVal Connect As Boolean = False) As Integer
        Dim ListeTarif As DataSet = Nothing
        Dim Sql As String = String.Empty

        Sql = " SELECT Tarif_Id, Tarif_Lib "
        Sql &= " FROM TSC_Tarif "
        Sql &= " WHERE Tarif_Lib = " & Convert.ToTxtBDD(Tarif_Lib)

        If Not BDD.ExecuteSelect(Sql, "Tarif", ListeTarif, Connect) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' The failing SQL text is written to the trace log as well as shown, so the query can
            ' be found again later.
            Variables.Trace.AddToLogFile("GetTarifId - " & Sql)
            Return -1
        Else
            If ListeTarif.Tables(0).Rows.Count > 0 Then
                Return ListeTarif.Tables(0).Rows(0)("Tarif_Id")
            End If
        End If

        Return -1

    End Function

    ''' <summary>
    ''' Shorter form for callers that only need the amount: the number and label go into local
    ''' variables and are thrown away.
    ''' </summary>
    Public Shared Sub GetTarifInfos(ByVal _Tarif_Id As Integer, ByVal _Appli_Id As Appli, ByVal _Usage As Usage, ByVal _Num_Borne As Integer, ByRef _Prix_Montant As Integer)
        Dim Tarif_Num_Tarif As Integer = -1
        Dim Tarif_Lib As String = ""
        GetTarifInfos(_Tarif_Id, _Appli_Id, _Usage, _Num_Borne, Tarif_Num_Tarif, Tarif_Lib, _Prix_Montant)
    End Sub

    ''' <summary>
    ''' Same row selection as GetTarif, but it starts from one tariff id and joins TSC_Tarif to
    ''' TSC_Prix on Tarif_Id instead of reading HoteTarifPrix for a host.
    ''' </summary>
    Public Shared Sub GetTarifInfos(ByVal _Tarif_Id As Integer, ByVal _Appli_Id As Appli, ByVal _Usage As Usage, ByVal _Num_Borne As Integer, ByRef _Tarif_Num_Tarif As Integer, ByRef _Tarif_Lib As String, ByRef _Prix_Montant As Integer)

        Dim Sql As String
        Dim ListeTarif As DataSet

        Sql = "  SELECT * "
        Sql &= " FROM TSC_Tarif "
        Sql &= "   INNER JOIN TSC_Prix USING (Tarif_Id) "
        Sql &= " WHERE Tarif_Id = " & _Tarif_Id & " "
        Sql &= "   AND Appli_Id = " & _Appli_Id & " "
        If _Usage <> Usage.Tous Then Sql &= "AND Prix_Usage = " & _Usage & " "

        ListeTarif = New DataSet
        If Not BDD.ExecuteSelect(Sql, "ListeTarif", ListeTarif) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If ListeTarif.Tables(0).Rows.Count > 0 Then

            For Each Ligne As DataRow In ListeTarif.Tables(0).Rows
                Dim Prix_Borne As Integer = Convert.SiDbNull(Ligne("Prix_Borne"), RetourDbNull.Zero)

                ' The first price row whose terminal mask accepts _Num_Borne supplies the number,
                ' label and amount; if none matches, the ByRef values stay as the caller passed
                ' them.
                If Convert.IsBitTrue(Prix_Borne, _Num_Borne) Then
                    _Tarif_Num_Tarif = Convert.SiDbNull(Ligne.Item("Tarif_Num_Tarif"), RetourDbNull.Zero)
                    _Tarif_Lib = Convert.SiDbNull(Ligne.Item("Tarif_Lib"), RetourDbNull.EmptyString)
                    _Prix_Montant = Convert.SiDbNull(Ligne.Item("Prix_Montant"), RetourDbNull.Zero)
                    Exit For
                End If
            Next

        End If

    End Sub

    ''' <summary>
    ''' Convenience overload for today's date, with the already-aided check turned off.
    ''' </summary>
    Public Shared Function GetTotalAide(ByVal _Hote_Id As Integer, ByVal _Usage As Usage) As Integer
        Return GetTotalAide(_Hote_Id, _Usage, Date.Now, False)
    End Function

    Public Shared Function GetTotalAide(ByVal _Hote_Id As Integer, ByVal _Usage As Usage, ByVal _Jour As Date) As Integer
        Return GetTotalAide(_Hote_Id, _Usage, _Jour, False)
    End Function

    Public Shared Function GetTotalAide(ByVal _Hote_Id As Integer, ByVal _Usage As Usage, ByVal _Jour As Date, ByVal _bRefusDejaAide As Boolean) As Integer
        Return GetTotalAide(_Hote_Id, _Usage, _Jour, False, True)
    End Function

    ''' <summary>
    ''' Adds the amounts of the host's aid rows that apply on _Jour; it returns 0 at once when the
    ''' Montant application is inactive, when the query fails, or when the already-aided check finds
    ''' a meal.
    ''' </summary>
    Public Shared Function GetTotalAide(ByVal _Hote_Id As Integer, ByVal _Usage As Usage, ByVal _Jour As Date, ByVal _bRefusDejaAide As Boolean, ByVal _bAfficheMessageBox As Boolean) As Integer
        Dim Sql As String
        Dim ListeAide As DataSet
        Dim Ligne As DataRow
        Dim Montant_Total As Integer
        ' The time part is dropped so the day compares cleanly with the date-only start and end
        ' columns.
        Dim DateJour As Date = New Date(_Jour.Year, _Jour.Month, _Jour.Day)
        Dim bNouvellePeriode As Boolean = True

        ListeAide = New DataSet()
        If Not ListAppli(Appli.Montant).IsActivate() Then
            Return 0
        End If

        Sql = "SELECT * "
        Sql &= "FROM HoteAide "
        Sql &= "WHERE Hote_Id = " & _Hote_Id & " "
        If _Usage <> Usage.Tous Then
            Sql &= "AND Aide_Usage = " & _Usage & " "
        End If

        If Not BDD.ExecuteSelect(Sql, "Liste", ListeAide) Then
            ' Message boxes are shown only when _bAfficheMessageBox is set, so background callers
            ' can get 0 without any dialog.
            If _bAfficheMessageBox Then MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        Else
            ' Récupérer le nombre de repas restant à payer avec aide pour savoir si se trouve à une borne de seuil
            If _bRefusDejaAide AndAlso _
                ListeAide.Tables(0).Rows.Count > 0 Then

                Dim NbRepasTotalAide As Integer = 0

                ' Counts Self passages from the meal start time on _Jour, as given by
                ' Resto.GetHeureDebutRepas for the usage, up to _Jour; one passage is enough to
                ' refuse any aid, so the host gets aid at most once for that meal.
                NbRepasTotalAide = Resto.GetNbPassages(_Hote_Id, _
                                                        Acte.Self, _
                                                        _Usage, _
                                                        VELRELIA.DateTime.DateTime.GetDateTime(_Jour, Resto.GetHeureDebutRepas(_Usage)), _
                                                        _Jour, False)
                If NbRepasTotalAide > 0 Then Return 0

            End If


            For Each Ligne In ListeAide.Tables(0).Rows
                'GCOP1-13
                'Contrôler si la période (dates début et fin) a été dépassée
                bNouvellePeriode = True
                ' With a threshold set, the aid is skipped until the host's Self passages between
                ' the aid's start and end dates reach it; a null end date is given as Nothing. For
                ' example, with a threshold of 5 and 3 passages, the row adds nothing.
                If Not IsDBNull(Ligne("HoteAide_Nb_Repas_Seuil")) Then
                    If Resto.GetNbPassages(_Hote_Id, _
                                           Acte.Self, _
                                           _Usage, _
                                           CType(Ligne("HoteAide_Date_Debut"), Date), _
                                           CType(IIf(IsDBNull(Ligne("HoteAide_Date_Fin")), Nothing, Ligne("HoteAide_Date_Fin")), Date), _
                                           False) < _
                            Ligne("HoteAide_Nb_Repas_Seuil") Then bNouvellePeriode = False
                End If

                If bNouvellePeriode Then
                    ' No ceiling: the amount counts when the day falls between the start and end
                    ' dates, both days included, or on or after the start date when there is no
                    ' end date.
                    If IsDBNull(Ligne("hoteaide_montant_max")) Then
                        If Not IsDBNull(Ligne("hoteaide_date_fin")) Then
                            If DateJour >= Ligne("hoteaide_date_debut") And DateJour <= Ligne("hoteaide_date_fin") Then
                                Montant_Total += Ligne("Aide_Mnt_Aide")
                            End If
                        Else
                            If DateJour >= Ligne("hoteaide_date_debut") Then
                                Montant_Total += Ligne("Aide_Mnt_Aide")
                            End If
                        End If
                    Else
                        ' Ceiling set: only the start date is checked, and the amount counts only
                        ' if what the journal already holds for this aid since its start, plus
                        ' this amount, stays within the ceiling. For example, 800 already paid +
                        ' 300 = 1100 is refused against a ceiling of 1000.
                        If DateJour >= Ligne("hoteaide_date_debut") AndAlso Journal.GetTotalAide(CInt(Ligne("Aide_Id")), _Hote_Id, CDate(Ligne("hoteaide_date_debut")), Nothing, _bAfficheMessageBox) + Ligne("Aide_Mnt_Aide") <= Ligne("hoteaide_montant_max") Then
                            Montant_Total += Ligne("Aide_Mnt_Aide")
                        End If
                    End If
                End If

            Next
        End If
        Return Montant_Total
    End Function

    ''' <summary>
    ''' Renvoie l'état de suppression pour un hote donnée. "NonSupprimable" si il y a des pièces non cloturées, des clefs en prêt ou un compte non soldé, "Suppression" si il n'y a ni journaux ni créances
    ''' et "Archivage" sinon.
    ''' </summary>
    Public Shared Function GetTypeSuppression(ByVal Hote_Id As Integer, Optional ByRef strError As String = Nothing) As TypeSuppression
        Dim Sql As String
        Dim ListeJournaux As New DataSet
        Dim ListeCreances As DataSet = Nothing

        ' The checks run in a fixed order: count the journal rows, then open key loans, then
        ' receivables when there are no journals, otherwise unclosed pieces, and finally account
        ' balances.
        Sql = "SELECT COUNT (Journal_Id) as NbJournal "
        Sql &= "FROM TSC_Journal "
        Sql &= "WHERE Hote_Id = " & Hote_Id & " "

        If Not BDD.ExecuteSelect(Sql, "Liste", ListeJournaux) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return TypeSuppression.NonSupprimable
        End If

        ' Keys on loan are checked only when the Pret application is active; a loan is still open
        ' when it has no end or ends after today.
        If ListAppli(Appli.Pret).IsActivate Then
            Sql = "SELECT COUNT (Clef_Id) as NbClefEnPret "
            Sql &= " FROM GCL_Pret "
            Sql &= " WHERE Hote_Id = " & Hote_Id
            Sql &= " AND (Pret_Fin IS NULL OR Pret_Fin > " & Convert.ToDateBDD(Date.Today.ToShortDateString) & ");"

            If Not BDD.ExecuteSelect(Sql, "HoteClef", ListeCreances) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return TypeSuppression.NonSupprimable
            End If

            Dim NbClefPret As Integer = ListeCreances.Tables(0).Rows(0).Item(0)
            If NbClefPret > 0 Then
                ' This message is added even when strError was Nothing, since Nothing joined to a
                ' string counts as an empty string; the later messages are added only when the
                ' caller passed a non-Nothing strError.
                strError = strError & ControlChars.NewLine & _
                           String.Format(IIf(NbClefPret = 1, _
                                             "{0} clef est en cours de prêt", _
                                             "{0} clefs sont en cours de prêt"), _
                                         NbClefPret)
                Return TypeSuppression.NonSupprimable
            End If
        End If

        ' No journal rows: the host can be removed outright unless receivables exist, in which
        ' case it can only be archived.
        If ListeJournaux.Tables(0).Rows(0).Item("NbJournal") = 0 Then
            Sql = "  SELECT COUNT (Creance_Id) as NbCreances "
            Sql &= " FROM ELRETRA_Creance "
            Sql &= " WHERE Hote_Id = " & Hote_Id & " "

            ' The receivable count is loaded into ListeJournaux as a second table, so it is read
            ' by the table name "ListeCreance" while Tables(0) still holds the journal count.
            If Not BDD.ExecuteSelect(Sql, "ListeCreance", ListeJournaux) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return TypeSuppression.NonSupprimable
            End If

            If ListeJournaux.Tables("ListeCreance").Rows(0).Item("NbCreances") = 0 Then
                Return TypeSuppression.Suppression
            Else
                Return TypeSuppression.Archivage
            End If
        End If


        ' S'il y a des journaux, tester coherence des données avant suppression

        'GCO29-3
        ListeJournaux = New DataSet()
        ' Journal rows that have a piece number but no Bfm_Id are taken as pieces not yet closed;
        ' DISTINCT gives one row per piece and action date.
        Sql = "  SELECT DISTINCT Journal_Piece, Journal_Date_Heure_Action "
        Sql &= " FROM TSC_Journal "
        Sql &= " WHERE Journal_Piece IS NOT Null "
        Sql &= "   AND Bfm_Id IS Null "
        Sql &= "   AND Hote_Id = " & Hote_Id & " "

        If Not BDD.ExecuteSelect(Sql, "Liste", ListeJournaux) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return TypeSuppression.NonSupprimable
        End If

        If ListeJournaux.Tables(0).Rows.Count = 0 Then
            ' S'il n'y a pas de pièce non cloturée alors l'archivage est possible si les comptes sont soldés
            Dim listeCompteUsed As ArrayList = Journal.GetListCompteUsed(Hote_Id)
            Dim Farde_Credit As Integer
            Dim Farde_Debit As Integer
            Dim Farde_Solde As Integer
            If Not listeCompteUsed Is Nothing Then
                For Each Ligne As DataRow In listeCompteUsed
                    Farde_Credit = 0
                    Farde_Debit = 0
                    If Not IsDBNull(Ligne("Credit")) Then
                        Farde_Credit = Ligne("Credit")
                    End If
                    If Not IsDBNull(Ligne("Debit")) Then
                        Farde_Debit = Ligne("Debit")
                    End If
                    ' Null credits or debits count as 0; for example, a credit of 1500 and a debit
                    ' of 1000 give a balance of 500, so the host cannot be deleted.
                    Farde_Solde = Farde_Credit - Farde_Debit
                    If Farde_Solde <> 0 Then
                        ' The balance is formatted with AmountToDecimal before it is added to the
                        ' message.
                        If Not strError Is Nothing Then strError &= ControlChars.NewLine & "Solde du Compte '" & Ligne("Compte_Lib") & "' : " & VELRELIA.Conversion.Convert.AmountToDecimal(Farde_Solde)
                        Return TypeSuppression.NonSupprimable
                    End If
                Next
            End If

            Return TypeSuppression.Archivage
        End If

        If Not strError Is Nothing Then
            Dim NbPieceNonSolde As Integer
            NbPieceNonSolde = ListeJournaux.Tables(0).Rows.Count
            ' The message gives the number of pieces and the piece number and date of the first
            ' returned row, with the wording changed for one piece or several.
            strError &= ControlChars.NewLine & (NbPieceNonSolde & " pièce") & IIf(NbPieceNonSolde > 1, "s non cloturées (la plus ancienne : n°", " non cloturée (n°") & ListeJournaux.Tables(0).Rows(0).Item("Journal_Piece") & " datant du " & ListeJournaux.Tables(0).Rows(0).Item("Journal_Date_Heure_Action").ToShortDateString() & ")"
        End If

        Return TypeSuppression.NonSupprimable

    End Function

    ''' <summary>
    ''' True when at least one replacement card period includes _Jour, with both the start day and
    ''' the end day counted.
    ''' </summary>
    Public Shared Function HasCarteRemplaceValide(ByVal _Hote_Id As Integer, ByVal _Jour As Date) As Boolean
        Dim Sql As String
        Dim ListeCarteRemplace As DataSet

        ListeCarteRemplace = New DataSet
        Sql = "  SELECT * "
        Sql &= " FROM TSF_CarteRemplace "
        Sql &= " WHERE Hote_Id = " & _Hote_Id
        Sql &= "   AND CarteRemplace_DateDebut <= " & Convert.ToDateBDD(CStr(_Jour))
        Sql &= "   AND CarteRemplace_DateFin >= " & Convert.ToDateBDD(CStr(_Jour))

        If Not BDD.ExecuteSelect(Sql, "Liste", ListeCarteRemplace) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        Return (ListeCarteRemplace.Tables(0).Rows.Count > 0)
    End Function

    ''' <summary>
    ''' True as soon as the host has any row in TSF_HoteDroitResto, whatever its content; False also
    ''' when the query fails.
    ''' </summary>
    Public Shared Function HasHoteDroitResto(ByVal _Hote_Id As Integer) As Boolean
        Dim Sql As String
        Dim ListeDroit As DataSet

        ListeDroit = New DataSet
        Sql = "  SELECT * "
        Sql &= " FROM TSF_HoteDroitResto "
        Sql &= " WHERE Hote_Id = " & _Hote_Id

        If Not BDD.ExecuteSelect(Sql, "Liste", ListeDroit) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        Return (ListeDroit.Tables(0).Rows.Count > 0)

    End Function

    ''' <summary>
    ''' Gérer les dates de présence (planning)
    ''' </summary>
    ''' <param name="_JourPresence">retourne une date ou une liste de date de présence (>rm)</param>
    Public Shared Function HotePresence(ByVal _Hote_Id As Integer, ByVal _DateDebut As Date, ByVal _DateFin As Date, ByRef _JourPresence As String) As Boolean
        ' When the UsePlanning parameter is off, every host is treated as present and
        ' _JourPresence is left untouched.
        Dim Sql As String
        Dim ListePlanning As DataSet

        If Not CBool(ListParametre.Item("UsePlanning").Parametre_Valeur) Then Return True

        ListePlanning = New DataSet
        ' First checks whether the host has any planning at all; a host with no planning counts as
        ' present on every day.
        Sql = "SELECT COUNT(*) AS NbPresence "
        Sql &= "FROM TSF_PlanningPresence "
        Sql &= "WHERE Hote_Id = " & _Hote_Id & " "

        If Not BDD.ExecuteSelect(Sql, "Planning", ListePlanning) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Else
            'Verifier si il y a un planning
            If ListePlanning.Tables("Planning").Rows(0).Item("NbPresence") > 0 Then
                'Verif planning la date d'entrer ce trouve dans la plage de planning
                Sql = "SELECT TO_CHAR(PlanningPresence_Date, 'DD/MM/YY') AS PlanningPresence_Date "
                Sql &= "FROM TSF_PlanningPresence "
                Sql &= "WHERE Hote_Id = " & _Hote_Id & " "
                Sql &= vbTab & "AND PlanningPresence_Date >= " & Convert.ToDateBDD(_DateDebut.ToShortDateString) & " "
                ' The end bound is the day after _DateFin, taken with a strict less-than, so
                ' planned days from _DateDebut through all of _DateFin are matched.
                Sql &= vbTab & "AND PlanningPresence_Date < " & Convert.ToDateBDD(_DateFin.AddDays(1).ToShortDateString) & " "
                If Not BDD.ExecuteSelect(Sql, "Presence", ListePlanning) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                Else
                    If ListePlanning.Tables("Presence").Rows.Count > 0 Then
                        For Each Ligne As DataRow In ListePlanning.Tables("Presence").Rows
                            ' Appends to whatever _JourPresence already holds: each date is quoted
                            ' in DD/MM/YY form and the dates are separated by commas, ready to
                            ' drop into an SQL IN list.
                            If _JourPresence <> "" Then _JourPresence &= ","
                            _JourPresence &= "'" & Ligne("PlanningPresence_Date") & "'"
                        Next
                        Return True
                    Else
                        ' The host has a planning but no planned day in the range, so it is not
                        ' present and _JourPresence is left as it was.
                        Return False
                    End If
                End If
            Else
                ' A host without any planning gets an empty list, so the caller applies no date
                ' limit.
                _JourPresence = "" 'ANA3-228 - pas de plage_debut et plage_fin
                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' Insère un tarif et son prix valable pour toutes les bornes
    ''' </summary>
    Public Shared Function InsererTarif(ByVal Tarif_Lib As String, _
                                        ByVal Tarif_Mnt As Integer, _
                                        Optional ByVal Tarif_Id As Integer = -1, _
                                        Optional ByVal Tva_Id As Integer = -1, _
                                        Optional ByVal Tarif_Num_Tarif As Integer = -1, _
                                        Optional ByVal Tarif_Couleur_Edit As Integer = -1, _
                                        Optional ByVal bThrowExceptionAuLieuDeMessageBox As Boolean = True) As Integer

        ' Returns the new Tarif_Id, or the value from GererRetourErreur (-1 or an exception,
        ' depending on the flag) when an id cannot be obtained or an insert fails.
        Dim sql As String
        Dim Id_Borne As Integer

        If Tarif_Id = -1 Then
            ' With no id given, the next id of TSC_Tarif is reserved first; -1 from that call
            ' means the reservation failed.
            Tarif_Id = GetNextIdTable("TSC_Tarif", bThrowExceptionAuLieuDeMessageBox)
        End If

        If Tarif_Id = -1 Then Return GererRetourErreur(BDD.ErrorMessage, -1, bThrowExceptionAuLieuDeMessageBox)

        sql = "INSERT INTO TSC_Tarif "
        sql &= "(Tarif_Id, Tva_Id, Appli_Id, Tarif_Num_Tarif, Tarif_Lib, Tarif_Couleur) "
        sql &= "VALUES ("

        sql &= Tarif_Id & ", "

        ' Each -1 default is replaced by a subquery run inside the INSERT: the smallest VAT id, or
        ' the highest tariff number plus one, which gives 1 on an empty table.
        sql &= IIf(Tva_Id = -1, "(SELECT MIN(Tva_Id) FROM TSC_Tva)", Tva_Id) & ", "

        ' New tariffs are always filed under the Solde application.
        sql &= Appli.Solde & ", "

        sql &= IIf(Tarif_Num_Tarif = -1, "(SELECT COALESCE(MAX(Tarif_Num_Tarif),0)+1 FROM TSC_Tarif)", Tarif_Num_Tarif) & ", "

        sql &= Convert.ToTxtBDD(Tarif_Lib) & ", "

        sql &= Tarif_Couleur_Edit & ")"

        If Not BDD.ExecuteInsert(sql, False) Then
            Return GererRetourErreur(BDD.ErrorMessage, -1, bThrowExceptionAuLieuDeMessageBox)
        End If

        Id_Borne = ListAppli(Appli.Solde).Appli_Nb_Bornes_Used
        ' A mask with one bit per terminal in use: for example, 3 terminals give 2^3 - 1 = 7,
        ' binary 111, so the price applies to terminals 1 to 3.
        Id_Borne = (2 ^ Id_Borne) - 1

        sql = "INSERT INTO TSC_Prix "
        sql &= "(Prix_Id, Tarif_Id, Prix_Usage, Prix_Montant, Prix_Borne) "
        sql &= "VALUES ("

        ' The price id comes from the database's NextId function, and Usage.Tous makes the price
        ' apply to every usage.
        sql &= "NextId('TSC_Prix'), "
        sql &= Tarif_Id & ", "
        sql &= Usage.Tous & ", "
        sql &= Tarif_Mnt & ", "
        sql &= Id_Borne & ")"

        If Not BDD.ExecuteInsert(sql, False) Then
            Return GererRetourErreur(BDD.ErrorMessage, -1, bThrowExceptionAuLieuDeMessageBox)
        End If

        Return (Tarif_Id)

    End Function

    ''' <summary>
    ''' True when at least one journal row older than the archive date is not yet tied to a Jet_Id;
    ''' there is no archiving in August, September or October.
    ''' </summary>
    Public Shared Function IsArchivageRequis() As Boolean

        Dim sql As String
        Dim ListeArchive As DataSet

        Dim Now1 As Date = Now
        ' GCO29-5
        If Now1.Month = 8 OrElse Now.Month = 9 OrElse Now.Month = 10 Then Return False

        ListeArchive = New DataSet

        sql = " SELECT Journal_Id "
        sql &= "   FROM TSC_Journal "
        ' One second is taken off GetDateArchive, so rows stamped exactly at the archive date are
        ' left out.
        sql &= " WHERE Journal_Date_Heure_Action < " & Convert.ToDateBDD(CStr(GetDateArchive.AddSeconds(-1)))
        sql &= "   AND Jet_Id IS NULL "
        ' LIMIT 1 is enough, because only whether such a row exists matters.
        sql &= "   LIMIT 1"

        If Not BDD.ExecuteSelect(sql, "Archive", ListeArchive) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Else
            If ListeArchive.Tables(0).Rows.Count > 0 Then
                Return True
            End If
        End If

        Return False

    End Function

#End Region

End Class
