' Loads a disposable meal card (CJ) from the CJSelf table and records one self-service passage
' made with it at a terminal. A constructor reads the card row, sets the passage date and looks up
' the two beneficiary accounts. Callers then use the check functions for card validity, terminal
' authorisation, cover limit and quota, and finish with SauvePassage and ImprimerTicket. Every
' method works from the fields that SelectCJSQL filled, so the card, tariff and establishment data
' are read from the database once per passage. Saving goes to the server database, the local
' journal or both, depending on configuration and server reachability.
Imports VELRELIA
Imports VELRELIA.[Global]
Imports VELRELIA.DriverPIC
Imports VELRELIA.IO
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports Infragistics.Win.UltraWinGrid

Public Class PassageSelfCJ

    'All local fields
    Private _Jet_Id As Integer
    Private _Etab_Id As Integer
    Private _Jet_Cj As Integer
    Private _Jet_Utilisateur As String
    Private _Etab_Nom As String
    ''' <summary>
    ''' Terminal card of the passage: its Borne keys the control lookup, the authorisation and limit
    ''' checks and the saved record, and its Application value chooses between Self and SelfCSE.
    ''' </summary>
    Private _PicUsed As CartePIC
    Private _CtrlPassage As TS_PassageHote
    Private _Etape As EtapeTraitement
    Private _Monnaie As String
    Private _Usage As Usage
    ''' <summary>
    ''' One timestamp for the whole passage, shared by the quota and limit checks and by every save,
    ''' so the server, journal and display records all carry the same date.
    ''' </summary>
    Private _Date_Passage As Date
    Private _Jet_Active As Date
    Private _Jet_Brule As Date
    Private _Tarif_Num_Tarif As Integer
    Private _Tarif_Lib As String
    Private _Prix_Montant As Integer
    ''' <summary>
    ''' Filled together with _Compte_Id7 by Resto.GetCompteSelf in the constructors; SauvePassage
    ''' refuses to save when the two are equal.
    ''' </summary>
    Private _Compte_Id4 As Integer
    Private _Compte_Id7 As Integer
    Private _Quota_Qte As Integer
    ''' <summary>
    ''' Cache for GetSoldePassage, where 0 means not yet computed.
    ''' </summary>
    Private _SoldePassage As Integer

    'Reference members
    Public ReadOnly Property Jet_Id() As Integer
        Get
            Return _Jet_Id
        End Get
    End Property

    Public ReadOnly Property Etab_Id() As Integer
        Get
            Return _Etab_Id
        End Get
    End Property

    Public ReadOnly Property Jet_Cj() As Integer
        Get
            Return _Jet_Cj
        End Get
    End Property
    
    Public ReadOnly Property Jet_Utilisateur() As String
        Get
            Return _Jet_Utilisateur
        End Get
    End Property

    Public ReadOnly Property Etab_Nom() As String
        Get
            Return _Etab_Nom
        End Get
    End Property
    ''' <summary>
    ''' Computed on first read, from the quota minus the passages already recorded.
    ''' </summary>
    Public ReadOnly Property SoldePassage() As Integer
        Get
            Return GetSoldePassage()
        End Get
    End Property

    Public ReadOnly Property PicUsed() As CartePIC
        Get
            Return _PicUsed
        End Get
    End Property

    ''' <summary>
    ''' Set by the constructors from the HtCtrlAff entry of the terminal; callers may replace it.
    ''' </summary>
    Public Property CtrlPassage() As TS_PassageHote
        Get
            Return _CtrlPassage
        End Get
        Set(ByVal Value As TS_PassageHote)
            _CtrlPassage = Value
        End Set
    End Property

    ''' <summary>
    ''' Processing stage kept for callers; this class only stores it and never reads it to decide
    ''' anything.
    ''' </summary>
    Public Property Etape() As EtapeTraitement
        Get
            Return _Etape
        End Get
        Set(ByVal Value As EtapeTraitement)
            _Etape = Value
        End Set
    End Property

    Public ReadOnly Property Monnaie() As String
        Get
            Return _Monnaie
        End Get
    End Property
    Public ReadOnly Property Prix_Montant() As Integer
        Get
            Return _Prix_Montant
        End Get
    End Property
    Public Enum EtapeTraitement
        CJ
        Borne
        Quota
        Fin
    End Enum

    ''' <summary>
    ''' CJ is the card number and Etabs a comma-separated list of establishment ids; an empty list
    ''' or "0" removes the establishment filter from the query.
    ''' </summary>
    Public Sub New(ByVal CJ As Integer, ByVal Etabs As String, ByVal Usage As Usage, ByVal PIC As CartePIC)
        _Usage = Usage
        _PicUsed = PIC
        ' In test mode the date is taken from the shared datePassage, so a test can replay a
        ' chosen date; otherwise the shared value is set to now so other code sees the same date.
        If LigneDeCmd.ModeTest = True Then
            _Date_Passage = datePassage
        Else
            _Date_Passage = Date.Now
            datePassage = Date.Now
        End If
        ' Terminal display control, looked up by the terminal number of the card reader.
        _CtrlPassage = CType(HtCtrlAff.Item(_PicUsed.Borne), TS_PassageHote)
        SelectCJ(CStr(CJ), Etabs)
        ' The account lookup is skipped when SelectCJSQL marked the card's establishment as not
        ' authorised; the account ids then stay at 0.
        If _Jet_Id <> -1 Then
            'Adding ref to findout its compte benef
            Resto.GetCompteSelf(TypeHote.libre_service, _Etab_Id, _Compte_Id4, _Compte_Id7)
        End If
        ' Leading space so the symbol can be appended directly after an amount.
        _Monnaie = " " & VELRELIA.Environnement.Environnement.GetCurrencySymbol
    End Sub
    ''' <summary>
    ''' Loads the card by its Jet_Id instead of its card number, without any establishment filter.
    ''' </summary>
    Public Sub New(ByVal JetId As Integer, ByVal Usage As Usage, ByVal PIC As CartePIC)
        _PicUsed = PIC
        If LigneDeCmd.ModeTest = True Then
            _Date_Passage = datePassage
        Else
            _Date_Passage = Date.Now
            datePassage = Date.Now
        End If
        _Usage = Usage
        _CtrlPassage = CType(HtCtrlAff.Item(_PicUsed.Borne), TS_PassageHote)
        SelectCJ(JetId)
        If _Jet_Id <> -1 Then
            'Adding ref to findout its compte benef
            Resto.GetCompteSelf(TypeHote.libre_service, _Etab_Id, _Compte_Id4, _Compte_Id7)
        End If
        _Monnaie = " " & VELRELIA.Environnement.Environnement.GetCurrencySymbol
    End Sub
    ''' <summary>
    ''' Uses the activation and burn dates loaded by SelectCJSQL; a NULL column was loaded as the
    ''' Date default value.
    ''' </summary>
    Public Function IsCJValide() As Boolean
        Return CarteJetable.IsCarteValide(_Jet_Active, _Jet_Brule)
    End Function

    Public Function IsBorneAutorisee() As Boolean
        Return CarteJetable.IsBorneAutorisee(Jet_Id, _Usage, _PicUsed.Borne)
    End Function
    ''' <summary>
    ''' True when the terminal has already served at least the configured number of covers for the
    ''' current usage and the weekday of the passage.
    ''' </summary>
    Public Function IsLimiteCouvert() As Boolean
        Dim nTotalRepas As Integer = CInt(BorneSelf.Item(PicUsed.Borne).TotalRepas)
        ' The terminal number is turned into a single-bit mask, for example terminal 3 gives 2 ^ 2
        ' = 4, and is passed with the weekday of the passage date.
        Dim Nb_Max_CJ As Integer = Resto.GetLimiteCouvert(Appli.Self, UsageActuel, CInt(2 ^ (CInt(BorneSelf.Item(PicUsed.Borne).Numero) - 1)), _Date_Passage.DayOfWeek)

        ' A limit of 0 or less means no limit; when no Return runs, the function yields False by
        ' VB default, so for example a limit of 50 with 49 meals served returns False.
        If (Nb_Max_CJ > 0) AndAlso (nTotalRepas >= Nb_Max_CJ) Then
            Return True
        Else
        End If
    End Function

    ''' <summary>
    ''' iReste is passed by reference straight to CarteJetable.IsQuotaOK, which fills it for the
    ''' caller.
    ''' </summary>
    Public Function IsQuotaOK(ByRef iReste As Integer) As Boolean
        Dim iQuotaQte_Pre As Integer = 0
        Dim iQuotaQte_Deja As Integer = 0
        ' Only for applications 19 and 22 are pre-control quantities gathered; otherwise
        ' iQuotaQte_Pre stays 0 when passed to the quota check.
        If CDbl(PicUsed.Application) = 19 OrElse CDbl(PicUsed.Application) = 22 Then
            PassagePreControl(iQuotaQte_Pre, iQuotaQte_Deja, Jet_Id, True)
        Else
        End If

        ' getAppli maps application 22 to SelfCSE, so the quota is counted against the matching
        ' application.
        Return CarteJetable.IsQuotaOK(Jet_Id, _Date_Passage, getAppli, _Usage, PicUsed.Borne, iQuotaQte_Pre, iReste)
    End Function

    ''' <summary>
    ''' Returns False on equal accounts, on any open, BEGIN, COMMIT or close failure, and on
    ''' exceptions caught after the local transaction began; returns True in test mode without
    ''' writing anything.
    ''' </summary>
    Public Function SauvePassage() As Boolean

        ' Equal beneficiary accounts, for example both left at 0 when the constructor skipped the
        ' account lookup, stop the save before any database access.
        If _Compte_Id4 = _Compte_Id7 Then
            Return False
        End If

        'If Self is on test mode we don't sav
        If LigneDeCmd.ModeTest = True Then
            ' In test mode nothing is written, the pre-control entry is not deleted and the
            ' passage is reported as saved.
            Return True
        Else
        End If

        Dim IsErreur As Boolean = False
        Dim OpenOk As Boolean = False
        Try
            ' The local database is opened and a transaction started before any write, so the
            ' journal, meal file and pre-control deletion below share one transaction.
            If Variables.BDD.Open = False Then
                msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            Else
            End If
            If Variables.BDD.ExecuteCommand("BEGIN") = False Then
                msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            ' From here on, an exception leads to a ROLLBACK of the local transaction in the
            ' handler.
            OpenOk = True

            ' One serial number is shared by the server record, local copies, meal file and
            ' display, so they can be matched with each other.
            Dim NumSerie As Long = Utils.GetNumSerie()
            'If Network is down force Journal 
            If Variables.ConfigEVROTEC.Value("bSemiTempsReel", False) = True Then
                ' In semi-real-time mode the passage goes only to JournalLocal through the local
                ' database; on success that transaction is committed and closed here, so the
                ' COMMIT further down is skipped.
                If Not CarteJetable.SavePassage(_Jet_Id,
                                             Acte.PassageSelf, _
                                             _Usage, _
                                             _Prix_Montant, _
                                             _Date_Passage, _
                                             _PicUsed.Borne, _
                                             _Compte_Id4, _
                                             _Compte_Id7, _
                                             "", _
                                             CStr(_Tarif_Num_Tarif), _
                                             _Tarif_Lib, _
                                             0, _
                                             JournalLocal, _
                                             NumSerie) Then
                Else
                    'Quitting a transaction
                    If Variables.BDD.ExecuteCommand("COMMIT") = False Then
                        msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                    'Closing the connexion to Base
                    If Variables.BDD.Close = False Then
                        msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    Else
                    End If
                End If
            Else
                ' The server is used only when meal synchronisation is on, the recording mode is
                ' connected and the server answers; otherwise the passage is queued in the local
                ' journal.
                If Variables.ConfigEVROTEC.Value("bNoSynchroRepas", False) = False AndAlso _
                Variables.ConfigEVROTEC.Value("Mode", EModeEnreg.EModeEnreg_connecte) = EModeEnreg.EModeEnreg_connecte AndAlso _
                Variables.BDDServeur.IsConnectable Then
                    If Variables.BDDServeur.Open = False Then
                        msgBox.Show(Variables.BDDServeur.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                    If Variables.BDDServeur.ExecuteCommand("BEGIN") = False Then
                        msgBox.Show(Variables.BDDServeur.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                    ' On server success a second local copy is written with the journal flag
                    ' False; on server failure the same local call uses True, queuing the passage
                    ' in the journal for later.
                    If CarteJetable.SavePassage(Variables.BDDServeur, _
                    False, _
                    _Jet_Id, _
                    Acte.PassageSelf, _
                    _Usage, _
                    _Prix_Montant, _
                    _Date_Passage, _
                    _PicUsed.Borne, _
                    _Compte_Id4, _
                    _Compte_Id7, _
                    "", _
                    CStr(_Tarif_Num_Tarif), _
                    _Tarif_Lib, _
                    0, _
                    False, _
                    NumSerie) Then
                        'Quitting a transaction
                        If Variables.BDDServeur.ExecuteCommand("COMMIT") = False Then
                            msgBox.Show(Variables.BDDServeur.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                        'Closing the connexion to Base
                        If Variables.BDDServeur.Close = False Then
                            msgBox.Show(Variables.BDDServeur.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        Else
                        End If
                        'Redundance
                        CarteJetable.SavePassage(_Jet_Id, _
                                                 Acte.PassageSelf, _
                                                 _Usage, _
                                                 _Prix_Montant, _
                                                 _Date_Passage, _
                                                 _PicUsed.Borne, _
                                                 _Compte_Id4, _
                                                 _Compte_Id7, _
                                                 "", _
                                                 CStr(_Tarif_Num_Tarif), _
                                                 _Tarif_Lib, _
                                                 0, _
                                                 False, _
                                                 NumSerie)
                    Else
                        'Deporte On Journal Local
                        CarteJetable.SavePassage(_Jet_Id, _
                                               Acte.PassageSelf, _
                                               _Usage, _
                                               _Prix_Montant, _
                                               _Date_Passage, _
                                               _PicUsed.Borne, _
                                               _Compte_Id4, _
                                               _Compte_Id7, _
                                               "", _
                                               CStr(_Tarif_Num_Tarif), _
                                               _Tarif_Lib, _
                                               0, _
                                               True, _
                                              NumSerie)
                    End If
                    'no network
                    'Deporte JournalLocal
                Else
                    ' No usable server: the passage is written locally with the journal flag True.
                    CarteJetable.SavePassage(_Jet_Id, _
                                           Acte.PassageSelf, _
                                           _Usage, _
                                           _Prix_Montant, _
                                           _Date_Passage, _
                                           _PicUsed.Borne, _
                                           _Compte_Id4, _
                                           _Compte_Id7, _
                                           "", _
                                           CStr(_Tarif_Num_Tarif), _
                                           _Tarif_Lib, _
                                           0, _
                                           True, _
                                           NumSerie)
                End If
            End If

            ' Appended to the meal file whichever save path was taken above, with the card label,
            ' card number and terminal totaliser.
            FichierRepas.AddPassageCJ(_Jet_Id, Acte.PassageSelf, _Usage, _Prix_Montant, _Date_Passage, _PicUsed.Borne, _Compte_Id4, _Compte_Id7, "", _
            _Tarif_Num_Tarif, _Tarif_Lib, 0, True, NumSerie, "Carte Jetable", CStr(_Jet_Cj), "", CStr(_PicUsed.Totalisateur))

            'Adding to Visu Passage
            fMain.VisuPassage.AddPassage("Carte Jetable", _
            CStr(_Jet_Cj), _
             CStr(_Tarif_Num_Tarif) & "-" & _Tarif_Lib, _
             "", _
             _Date_Passage.ToString, _
             _PicUsed.Borne, _
             NumSerie, _
             "", _
             _PicUsed.Totalisateur _
             )

            ' Still open only when the semi-real-time branch did not already commit and close it.
            If Variables.BDD.IsOpen Then
                'Quitting a transaction
                If Variables.BDD.ExecuteCommand("COMMIT") = False Then
                    msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If

                'Closing the connexion to Base
                If Variables.BDD.Close = False Then
                    msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                Else
                End If

                IsErreur = False
            Else
            End If
            ' Clearing OpenOk before the pre-control deletion means a failure there is logged but
            ' causes no rollback and no False result.
            OpenOk = False
            ' Removes the pre-control entry that PassagePreControl may have created during
            ' IsQuotaOK.
            Resto.DeletePassagePreControl(_Jet_Id, True)

            IsErreur = False
        Catch ex As Exception
            ' Every exception is logged with the card number, whether or not a transaction was
            ' begun.
            FileRW.AddToLogFile(FICHIER_LOG, "Erreur lors de la sauvegarde du passage de la CJ n°" & CStr(_Jet_Cj) & " (Détail : " & ex.Message & ")")
            ' IsErreur becomes True only here, so an exception raised before the local transaction
            ' began leaves the result True.
            If OpenOk Then
                IsErreur = True
                ' Errors from the rollback and close are caught one by one, so a failing ROLLBACK
                ' still lets the close run.
                Try
                    If Variables.BDD.IsOpen Then
                        Try
                            If Variables.BDD.ExecuteCommand("ROLLBACK") = False Then
                                msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Else
                            End If
                        Catch ex2 As Exceptions.ExecuteCommand
                            'Nothing to do here, as I indicate, already rollbacked anyway
                        End Try
                        Try
                            If Variables.BDD.Close = False Then
                                msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Else
                            End If
                        Catch ex2 As Exceptions.CloseBase
                        End Try
                    Else
                    End If
                Catch ex2 As Exceptions.IsOpen
                End Try
            Else
            End If
        End Try

        Return Not IsErreur
    End Function
    ''' <summary>
    ''' Builds the ticket fields and sends them to the printer of the terminal; the card number and
    ''' user name stand in for the person's name.
    ''' </summary>
    Public Sub ImprimerTicket()

        Dim ChampsTicket As Hashtable = New Hashtable
        ChampsTicket.Add(frmTransPIC.ChampsUtilsTicket.Usage, rmUsage.GetString(CStr(UsageActuel)))
        ChampsTicket.Add(frmTransPIC.ChampsUtilsTicket.UsageAbrev, rmUsageAbrev.GetString(CStr(UsageActuel)))
        ChampsTicket.Add(frmTransPIC.ChampsUtilsTicket.EleCom, "3")
        ChampsTicket.Add(frmTransPIC.ChampsUtilsTicket.Nom, rmMsg.GetString("carte_jetable") & " " & CStr(_Jet_Cj) & " " & _Jet_Utilisateur)
        ChampsTicket.Add(frmTransPIC.ChampsUtilsTicket.Prenom, "")
        ChampsTicket.Add(frmTransPIC.ChampsUtilsTicket.Division, "")
        ChampsTicket.Add(frmTransPIC.ChampsUtilsTicket.Regime, "")
        ChampsTicket.Add(frmTransPIC.ChampsUtilsTicket.Carte2, Nothing)
        ChampsTicket.Add(frmTransPIC.ChampsUtilsTicket.Carte1, _Jet_Cj)
        ChampsTicket.Add(frmTransPIC.ChampsUtilsTicket.Tarif, "")
        ChampsTicket.Add(frmTransPIC.ChampsUtilsTicket.MsgEleve, "")
        ChampsTicket.Add(frmTransPIC.ChampsUtilsTicket.Etablissement, _Etab_Nom)
        ' Uses the value of the main counter at printing time, not the NumSerie that SauvePassage
        ' generated.
        ChampsTicket.Add(frmTransPIC.ChampsUtilsTicket.NumeroSerie, fMain.Compteur.Valeur)
        ' One less than the cached balance, never below zero: a balance of 6 prints 5, and a
        ' balance of 0 prints 0.
        Dim iSolde As Integer = SoldePassage - 1
        If iSolde < 0 Then
            iSolde = 0
        End If
        ChampsTicket.Add(frmTransPIC.ChampsUtilsTicket.SoldeRepas, iSolde)
        ChampsTicket.Add(frmTransPIC.ChampsUtilsTicket.MontantTotal, "")
        Trans.ImprimerTicketSelf(_PicUsed.Imprimante, ChampsTicket)
    End Sub
    ''' <summary>
    ''' Selects non-purged cards by card number, optionally restricted to the listed establishments;
    ''' both lists go through ListeIds before being placed in the SQL text.
    ''' </summary>
    Private Sub SelectCJ(ByVal CarteS As String, ByVal Etabs As String)

        Dim SQL As String

        'Creat request
        SQL = "SELECT * "
        SQL = SQL & "FROM CJSelf "
        SQL = SQL & "WHERE CJSelf.Jet_CJ IN (" & ListeIds(CarteS) & ") "
        SQL = SQL & vbTab & "AND CJSelf.Jet_Purge IS Null "
        ' Without a filter any establishment matches here, but SelectCJSQL still rejects cards
        ' from establishments the user is not authorised for.
        If Etabs <> "" AndAlso Etabs <> "0" Then
            SQL = SQL & vbTab & "AND CJSelf.Etab_Id IN (" & ListeIds(Etabs) & ") "
        Else
        End If
        SelectCJSQL(SQL)
    End Sub

    ''' <summary>
    ''' Keeps only the comma-separated items that parse as integers and rebuilds the list from them:
    ''' " 12, x,7" gives "12,7".
    ''' </summary>
    Private Function ListeIds(ByVal Liste As String) As String
        Dim Ids As New List(Of String)
        Dim Id As Integer
        For Each Element As String In Liste.Split(","c)
            If Integer.TryParse(Element.Trim, Id) Then
                Ids.Add(CStr(Id))
            End If
        Next
        ' With no valid id, "-1" keeps the IN clause syntactically valid, because an empty IN ()
        ' would make the query fail.
        If Ids.Count = 0 Then
            Return "-1"
        End If
        Return String.Join(",", Ids)
    End Function

    ''' <summary>
    ''' Loads one card by its internal id, skipping purged cards.
    ''' </summary>
    Private Sub SelectCJ(ByVal JetId As Integer)

        Dim SQL As String

        SQL = "SELECT * "
        SQL = SQL & "FROM CJSelf "
        SQL = SQL & "WHERE CJSelf.Jet_Id = " & CStr(JetId) & " "
        SQL = SQL & vbTab & "AND CJSelf.Jet_Purge IS Null "

        SelectCJSQL(SQL)

    End Sub
    ''' <summary>
    ''' Runs the query on the local database and copies the first row into the fields, showing a
    ''' wait cursor meanwhile; on a query error only a message box is shown.
    ''' </summary>
    Private Sub SelectCJSQL(ByVal sSQL As String)
        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Wait)

        Dim oDataSet As New DataSet
        If Variables.BDD.ExecuteSelect(sSQL, "Liste", oDataSet) = False Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Only the first row is used when several cards match; with no row the fields keep
            ' their previous values.
            If oDataSet.Tables(0).Rows.Count > 0 Then
                With oDataSet.Tables(0).Rows(0)
                    ' Marking the card with -1 tells the constructors to skip the account lookup;
                    ' the other fields stay unset.
                    If Autorisation.IsEtabAutorised(CInt(.Item("Etab_Id"))) = False Then
                        _Jet_Id = -1
                    Else
                        ' IIf evaluates both branches, and Nothing cast to Integer gives 0 and to
                        ' Date gives the Date default, so NULL columns load as 0, empty strings or
                        ' that default.
                        _Jet_Id = CType(IIf(IsDBNull(.Item("Jet_Id")) = True, Nothing, .Item("Jet_Id")), Integer)
                        _Jet_Cj = CType(IIf(IsDBNull(.Item("Jet_Cj")) = True, Nothing, .Item("Jet_Cj")), Integer)
                        _Jet_Utilisateur = CStr(IIf(IsDBNull(.Item("Jet_Utilisateur")) = True, "", .Item("Jet_Utilisateur")))
                        _Etab_Id = CType(IIf(IsDBNull(.Item("Etab_Id")) = True, Nothing, .Item("Etab_Id")), Integer)
                        _Etab_Nom = CStr(IIf(IsDBNull(.Item("Etab_Nom")) = True, "", .Item("Etab_Nom")))
                        _Jet_Active = CType(IIf(IsDBNull(.Item("Jet_Active")) = True, Nothing, .Item("Jet_Active")), Date)
                        _Jet_Brule = CType(IIf(IsDBNull(.Item("Jet_Brule")) = True, Nothing, .Item("Jet_Brule")), Date)
                        _Quota_Qte = CType(IIf(IsDBNull(.Item("Quota_Qte")) = True, Nothing, .Item("Quota_Qte")), Integer)
                        _Tarif_Num_Tarif = CType(IIf(IsDBNull(.Item("Tarif_Num_Tarif")) = True, Nothing, .Item("Tarif_Num_Tarif")), Integer)
                        _Tarif_Lib = CStr(IIf(IsDBNull(.Item("Tarif_Lib")) = True, "", .Item("Tarif_Lib")))
                        ' The price is read from the Tarif_Mnt column and cast to Integer.
                        _Prix_Montant = CType(IIf(IsDBNull(.Item("Tarif_Mnt")) = True, Nothing, .Item("Tarif_Mnt")), Integer)
                    End If
                End With
            Else
            End If
        End If

        ' Restores the normal cursor after both success and query error; an exception thrown above
        ' would skip this line.
        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Normal)
    End Sub
    ''' <summary>
    ''' Balance equals quota minus recorded self-service passages: a quota of 10 with 4 passages
    ''' gives 6.
    ''' </summary>
    Private Function GetSoldePassage() As Integer

        ' Because 0 marks a value that is not computed yet, a balance of exactly 0 is recomputed
        ' on every read.
        If _SoldePassage = 0 Then
            _SoldePassage = _Quota_Qte - CarteJetable.GetNbPassages(_Jet_Id, Acte.PassageSelf)
        Else
        End If
        Return _SoldePassage
    End Function

    ''' <summary>
    ''' Application 22 is the CSE variant of the self-service; any other value maps to Self.
    ''' </summary>
    Private Function getAppli() As Appli
        If CDbl(_PicUsed.Application) = 22 Then
            Return Appli.SelfCSE
        Else
            Return Appli.Self
        End If
    End Function
End Class
