' Checks a guest's restaurant rights against weekly meal grids and looks up meals already recorded
' in the journal tables, for the Self and Cafeteria applications. Rights are read first from the
' guest's own right assignments and, only when none exist, from the rights linked to the guest's
' regime. Each right carries a terminal bitmask and one grid string per weekday, in which a "1"
' marks an allowed meal or time slot. SetDroitsPassage and the IsRepasPrevu overloads read those
' grids for a day, week and usage, while IsLimiteCouvertAtteind, IsPassageExist and the two
' IsRepasFacture functions count or look up journal rows. Every query is built by concatenating
' values into SQL text and run through BDD.ExecuteSelect; the only shared state read is the
' current week number in ConfigGeneral.
Imports System.Text
Imports Infragistics.Win.UltraWinGrid
Imports System.Drawing.Printing
Imports VELRELIA.Data
Imports VELRELIA.Rapport
Imports VELRELIA.Config
Imports VELRELIA.Parametrage
Imports System.Data.SqlClient
Imports VELRELIA.GridLayout
Imports VELRELIA.Conversion
Imports VELRELIA.DateTime
Imports VELRELIA.Message
Imports VELRELIA.Utilisateur
Imports VELRELIA.Environnement
Imports VELRELIA.Protocole
Imports VELRELIA.Graphisme

'Point de disjonction Utilisé pour toutes les lignes ou doit être intégrer la sources d'une autre dll

Partial Public Class Resto

#Region " Variables privées "


#End Region

#Region " Méthodes Publiques "

    ''' <summary>
    ''' Fills the three ByRef flags for one passage and adds one red anomaly line to Rapport for
    ''' each flag left False. Only rows that admit the terminal can set any flag, so a guest with
    ''' rights on other terminals only gets all three anomalies.
    ''' </summary>
    Public Shared Sub SetDroitsPassage(ByVal _Hote_Id As Integer, _
                                       ByVal _Jour As Date, _
                                       ByVal _Appli_Id As Appli, _
                                       ByVal _Usage As Usage, _
                                       ByVal _NumBorne As Integer, _
                                       ByVal _NumSemaine As Integer, _
                                       ByRef IsRepasPrevu As Boolean, _
                                       ByRef IsBorneAutorisee As Boolean, _
                                       ByRef IsInPlageHoraire As Boolean)

        Dim Requete As String
        Dim DS As New DataSet
        Dim DR As DataRow
        Dim hhmm As Boolean
        Dim Grille As String
        Dim HoraireRepas As Date

        ' Reset first so that an early Exit Sub on a query failure leaves every flag False. That
        ' exit also skips the anomaly reporting at the end.
        IsRepasPrevu = False
        IsBorneAutorisee = False
        IsInPlageHoraire = False

        ' -1 is the caller's way of asking for the week number currently configured in
        ' ConfigGeneral.
        If _NumSemaine = -1 Then
            _NumSemaine = ConfigGeneral.Config_Semaine_Actuel
        End If

        ' Per-guest rights: only rights in service for this application, usage and week; each row
        ' carries the full day grid plus the right's terminal mask.
        Requete = "SELECT TSF_DroitRestoGrille.*, TSF_DroitResto.DroitResto_Borne "
        Requete += " FROM TSF_HoteDroitResto "
        Requete += "	INNER JOIN TSF_DroitResto ON TSF_HoteDroitResto.DroitResto_Id = TSF_DroitResto.DroitResto_Id "
        Requete += "	INNER JOIN TSF_DroitRestoGrille ON TSF_DroitResto.DroitResto_Id = TSF_DroitRestoGrille.DroitResto_Id "
        Requete += " WHERE TSF_DroitResto.DroitResto_En_Service "
        Requete += "	AND TSF_HoteDroitResto.Hote_Id = " & _Hote_Id
        Requete += "	AND TSF_DroitResto.Appli_Id = " & CStr(_Appli_Id)
        Requete += "	AND TSF_DroitRestoGrille.DroitRestoGrille_Usage = " & CStr(_Usage)
        Requete += "	AND TSF_DroitRestoGrille.DroitRestoGrille_Semaine = " & _NumSemaine

        ' On failure the error is shown and the sub returns with all flags False and no anomaly
        ' added.
        If Not BDD.ExecuteSelect(Requete, "Liste", DS) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Regime-based rights are queried only when the guest has no row of their own, so the two
        ' sources are never merged.
        If DS.Tables(0).Rows.Count = 0 Then 'Sauvegarde des droits avant le 16 novembre 2006

            ' A new DataSet is needed because ExecuteSelect would otherwise add to the table
            ' already filled by the first query, and Tables(0) is read below.
            DS = New DataSet

            Requete = "SELECT TSF_DroitRestoGrille.*, TSF_DroitResto.DroitResto_Borne  "
            Requete += " FROM TSF_Hote "
            Requete += "	INNER JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
            Requete += "	INNER JOIN TSF_RegimeDroitResto ON TSF_Regime.Regime_Id = TSF_RegimeDroitResto.Regime_Id "
            Requete += "	INNER JOIN TSF_DroitResto ON TSF_RegimeDroitResto.DroitResto_Id = TSF_DroitResto.DroitResto_Id "
            Requete += "	INNER JOIN TSF_DroitRestoGrille ON TSF_DroitResto.DroitResto_Id = TSF_DroitRestoGrille.DroitResto_Id "
            Requete += " WHERE TSF_DroitResto.DroitResto_En_Service "
            Requete += "	AND TSF_Hote.Hote_Id = " & _Hote_Id & " "
            Requete += "	AND TSF_DroitResto.Appli_Id = " & CStr(_Appli_Id) & " "
            Requete += "	AND TSF_DroitRestoGrille.DroitRestoGrille_Usage = " & CStr(_Usage) & " "
            Requete += "	AND TSF_DroitRestoGrille.DroitRestoGrille_Semaine = " & _NumSemaine & " "

            If Not BDD.ExecuteSelect(Requete, "Liste", DS) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

        End If


        If DS.Tables(0).Rows.Count > 0 Then

            For Each DR In DS.Tables(0).Rows

                ' A terminal mask of 0 admits every terminal; otherwise the bit for _NumBorne must
                ' be set. Rows that fail this test are skipped and cannot set any flag.
                If Convert.IsBitTrue(DR("DroitResto_Borne"), _NumBorne) Or DR("DroitResto_Borne") = 0 Then

                    '--- Self à bornes uniques - Déterminer l'usage ---
                    Grille = ""
                    ' Picks the grid string of the passage's weekday; for example a Wednesday
                    ' passage reads DroitRestoGrille_Mer.
                    Select Case _Jour.DayOfWeek
                        Case DayOfWeek.Monday : Grille = CStr(DR("DroitRestoGrille_Lun"))
                        Case DayOfWeek.Tuesday : Grille = CStr(DR("DroitRestoGrille_Mar"))
                        Case DayOfWeek.Wednesday : Grille = CStr(DR("DroitRestoGrille_Mer"))
                        Case DayOfWeek.Thursday : Grille = CStr(DR("DroitRestoGrille_Jeu"))
                        Case DayOfWeek.Friday : Grille = CStr(DR("DroitRestoGrille_Ven"))
                        Case DayOfWeek.Saturday : Grille = CStr(DR("DroitRestoGrille_Sam"))
                        Case DayOfWeek.Sunday : Grille = CStr(DR("DroitRestoGrille_Dim"))
                    End Select

                    '--- Repas prévu ---
                    If Not IsRepasPrevu Then
                        ' A "1" anywhere in the day's grid means a meal is planned; once True it
                        ' stays True for the remaining rows.
                        IsRepasPrevu = Grille.IndexOf("1") > -1
                    End If

                    '--- Borne autorisée ---
                    IsBorneAutorisee = True

                    '--- Horaire de restauration ---
                    Select Case _Appli_Id
                        ' For Self the grid is a time-slot string: the meal's start hour is chosen
                        ' by usage, GetNumMinute turns the passage time, a step of 5 and that
                        ' start into a position, and IsBitTrue tests the grid at that position. If
                        ' the usage matches no case, HoraireRepas keeps its previous value.
                        Case Appli.Self
                            Select Case _Usage
                                Case usage.Petit_Dejeuner : HoraireRepas = #5:00:00 AM#
                                Case usage.Collation : HoraireRepas = #9:00:00 AM#
                                Case usage.Dejeuner : HoraireRepas = #10:00:00 AM#
                                Case usage.Gouter : HoraireRepas = #3:00:00 PM#
                                Case usage.Diner : HoraireRepas = #5:00:00 PM#
                            End Select
                            hhmm = Convert.IsBitTrue(Grille, _
                                                     VELRELIA.DateTime.DateTime.GetNumMinute(_Jour, _
                                                                                         5, _
                                                                                         HoraireRepas))
                        ' For Cafeteria the time of day is not checked; only the first character
                        ' of the grid decides.
                        Case Appli.Cafeteria
                            hhmm = Grille.StartsWith("1")
                    End Select

                    '--- Dans la plage horaire de restauration ---
                    If Not IsInPlageHoraire Then
                        ' Sticky like IsRepasPrevu. For an application other than Self or
                        ' Cafeteria hhmm is never assigned and stays False.
                        IsInPlageHoraire = hhmm
                    End If

                    ' Stops scanning once both remaining flags are True; IsBorneAutorisee is
                    ' already True by then.
                    If IsInPlageHoraire AndAlso IsRepasPrevu Then
                        Exit For
                    End If

                End If

            Next

        End If

        '--- Spécifier les anomalies ---
        If Not IsRepasPrevu Then
            ' Anomaly texts 6, 7 and 8 come from the rmAnomalie resources; each is added
            ' independently, so one passage can produce up to three lines.
            Rapport.Add(rmAnomalie.GetString(6), Color.Red)
        End If

        If Not IsBorneAutorisee Then
            Rapport.Add(rmAnomalie.GetString(7), Color.Red)
        End If

        If Not IsInPlageHoraire Then
            Rapport.Add(rmAnomalie.GetString(8), Color.Red)
        End If

    End Sub

    ''' <summary>
    ''' True for a full Forfait guest on any day. For ForfaitModule it is True only on days whose
    ''' bit is clear in the module mask. Any other mode gives False.
    ''' </summary>
    Public Shared Function IsJourForfait(ByVal _Hote_Mode As Mode, ByVal _HoteProfil_Forfait_Module As Integer, ByVal _Date_Passage As Date) As Boolean

        ' The bit position is DayOfWeek + 1, so Sunday (0) tests position 1, Monday position 2 and
        ' Saturday position 7.
        If (_Hote_Mode = Mode.Forfait) OrElse _
            (_Hote_Mode = Mode.ForfaitModule AndAlso (Not Convert.IsBitTrue(_HoteProfil_Forfait_Module, _Date_Passage.DayOfWeek + 1))) Then

            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Returns CInt of a Boolean, so the result is -1 when the day's count has reached the limit
    ''' and 0 otherwise. A day with no limit also returns 0, so callers cannot tell "no limit" from
    ''' "not reached". Example: limit 50 with 50 passages gives -1; with 49 it gives 0.
    ''' </summary>
    Public Shared Function IsLimiteCouvertAtteind(ByVal _Appli As Appli, ByVal _Usage As Usage, ByVal _Borne As Integer, ByVal _DateRepas As Date) As Integer
        'Opération attendue
        '0 : Pas de limite de couvert pour tous les jours de la semaine
        '-1 : True; Il y a une limite de couvert et l'utilisateur pourra passer false; Atteind
        ' 0 : False; Il y a une limite de couvert et l'utilisateur pourra passer true; Pas Atteind.
        Dim DateRepas As Date
        Dim LimiteCouvert As Integer
        Dim NbPassages As Integer

        ' Truncated to midnight so the count covers exactly one calendar day, from DateRepas to
        ' DateRepas plus one day. The limit itself is looked up by the weekday of the original
        ' date.
        DateRepas = New Date(_DateRepas.Year, _DateRepas.Month, _DateRepas.Day)

        '--- Récupération du nombre de passage autorisé du repas pour le jour de la semaine. ---
        LimiteCouvert = GetLimiteCouvert(_Appli, _Usage, _Borne, _DateRepas.DayOfWeek)

        '--- Pas de limite de couvert pour tous les jours de la semaine ---
        If LimiteCouvert = 0 Then
            ' A limit of 0 means no cap for this weekday, so the journal is not queried.
            Return 0
        End If

        '--- Comptage des passages ---
        NbPassages = GetNbPassages(-1, Data.GetActe(_Appli), _Usage, DateRepas, DateRepas.AddDays(1), _Borne)

        '--- Vérification que le nombre de passage autorisé est bien atteind pour le jour de la semaine ---
        Return CInt(NbPassages >= LimiteCouvert)

    End Function

    '------------------------------------------------
    '--- Contrôler la présence d'un passage / jour
    '------------------------------------------------
    Public Shared Function IsPassageExist(ByVal _Hote_Id As Integer, ByVal Date_Action As Date, ByVal _Usage As Usage, Optional ByVal _Borne As Integer = -1, Optional ByVal _Acte As Acte = Acte.Self) As Boolean

        ' True when a journal row matches the guest, exact action timestamp, act and usage, and
        ' the terminal too when one is given.
        Dim SQL As String
        Dim DS As New DataSet

        SQL = " SELECT Hote_Id "
        SQL += " FROM TSC_Journal"
        SQL += "   INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id"
        SQL += " WHERE Hote_Id = " & _Hote_Id.ToString
        ' Equality on the full timestamp, so only a passage recorded at that very date and time
        ' matches, not any passage on the same day.
        SQL += "   AND Journal_Date_Heure_Action = " & Convert.ToDateBDD(Date_Action.ToString)
        SQL += "   AND Journal_Acte = " & CStr(_Acte)
        SQL += "   AND Journal_Usage = " & CStr(_Usage)
        ' The default -1 leaves out the terminal filter, so a passage on any terminal counts.
        If _Borne <> -1 Then
            SQL += " AND JournalResto_Borne = " & _Borne.ToString
        End If
        ' No message is shown here; a failed query returns True, so the caller treats the passage
        ' as already existing.
        If Not BDD.ExecuteSelect(SQL, "Journal", DS, False) Then
            Return True
        End If
        Return (DS.Tables(0).Rows.Count > 0)

    End Function

    ''' <summary>
    ''' True when any journal row whose serial number is in the list is already linked to an
    ''' invoice.
    ''' </summary>
    Public Shared Function IsRepasFacture(ByVal _NumSerie As String) As Boolean

        Dim Requete As String
        Dim DS As DataSet

        Requete = "  SELECT TSC_JournalResto.Facture_Id "
        Requete += " FROM TSC_Journal "
        Requete += "   INNER JOIN TSC_JournalResto ON TSC_JournalResto.Journal_Id = TSC_Journal.Journal_Id "
        ' _NumSerie is inserted as-is inside IN (...), so the caller must pass one or more values
        ' already written as SQL literals separated by commas.
        Requete += " WHERE TSC_Journal.Journal_Num_Serie IN (" + _NumSerie + ") "
        Requete += "   AND TSC_JournalResto.Facture_Id IS NOT Null "

        DS = New DataSet

        ' A failed query shows the error and returns True, the same answer as "already invoiced".
        If Not BDD.ExecuteSelect(Requete, "RepasFacture", DS) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return True
        Else
            If DS.Tables(0).Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If
        End If

    End Function

    ''' <summary>
    ''' Same check as IsRepasFacture but keyed on Journal_Piece. The list is inserted inside IN
    ''' (...) in the same way, and a failed query also returns True.
    ''' </summary>
    Public Shared Function IsRepasFacturePiece(ByVal _Piece As String) As Boolean

        Dim requete As String
        Dim DS As DataSet

        requete = "  SELECT TSC_JournalResto.Facture_Id "
        requete += " FROM TSC_Journal "
        requete += "   INNER JOIN TSC_JournalResto ON TSC_JournalResto.Journal_Id = TSC_Journal.Journal_Id "
        requete += " WHERE TSC_Journal.Journal_Piece IN (" + _Piece + ") "
        requete += "   AND TSC_JournalResto.Facture_Id IS NOT Null "

        DS = New DataSet

        If Not BDD.ExecuteSelect(requete, "RepasFacturePiece", DS) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return True
        Else
            If DS.Tables(0).Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If
        End If

    End Function

    ''' <summary>
    ''' True when any right of the guest for this application has a "1" in the given weekday's grid
    ''' for the configured current week, whatever the usage. The terminal mask is selected but not
    ''' tested in this overload.
    ''' </summary>
    Public Shared Function IsRepasPrevu(ByVal _Hote_Id As Integer, _
                                        ByVal _Etab_Id As Integer, _
                                        ByVal _Jour As Date, _
                                        ByVal _Appli As Appli) As Boolean

        Dim Requete As String
        Dim DS As DataSet
        Dim DR, DRRestoGrille As DataRow
        Dim DroitResto_Id As String
        Dim DS2 As DataSet
        Dim RepasJour As Boolean
        Dim Jour As String


        '--- Récupération des droits de restauration ---
        Requete = "SELECT TSF_HoteDroitResto.DroitResto_Id "
        Requete += " FROM TSF_HoteDroitResto "
        Requete += "   INNER JOIN TSF_DroitResto ON TSF_HoteDroitResto.DroitResto_Id = TSF_DroitResto.DroitResto_Id"
        Requete += " WHERE Hote_Id = " & _Hote_Id
        Requete += "   AND Appli_Id = " & CStr(_Appli)
        DS = New DataSet
        If Not BDD.ExecuteSelect(Requete, "Liste", DS) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        ' The regime fallback is not filtered by application; the application filter is applied
        ' later, in the grid query.
        If DS.Tables(0).Rows.Count = 0 Then

            Requete = "SELECT DroitResto_Id "
            Requete += "FROM TSF_RegimeDroitResto "
            Requete += "INNER JOIN TSF_Regime ON TSF_RegimeDroitResto.Regime_Id = TSF_Regime.Regime_Id "
            Requete += "INNER JOIN TSF_Hote ON TSF_Regime.Regime_Id = TSF_Hote.Regime_Id "
            Requete += "WHERE TSF_Hote.Hote_Id = " & _Hote_Id & " "

            DS = New DataSet
            If Not BDD.ExecuteSelect(Requete, "Liste", DS) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

        End If


        ' No right from either source means no meal can be planned.
        If DS.Tables(0).Rows.Count = 0 Then
            Return False
        End If

        ' Joins the right ids into a comma list for the IN clause; for example ids 3 and 7 give
        ' "3, 7".
        DroitResto_Id = ""
        For Each DR In DS.Tables(0).Rows
            If DroitResto_Id <> "" Then
                DroitResto_Id += ", "
            End If
            DroitResto_Id &= DR("DroitResto_Id")
        Next

        '--- Récupérer la grille de restauration ---
        Jour = ""
        Select Case _Jour.DayOfWeek
            Case DayOfWeek.Sunday : Jour = "DroitRestoGrille_Dim"
            Case DayOfWeek.Monday : Jour = "DroitRestoGrille_Lun"
            Case DayOfWeek.Tuesday : Jour = "DroitRestoGrille_Mar"
            Case DayOfWeek.Wednesday : Jour = "DroitRestoGrille_Mer"
            Case DayOfWeek.Thursday : Jour = "DroitRestoGrille_Jeu"
            Case DayOfWeek.Friday : Jour = "DroitRestoGrille_Ven"
            Case DayOfWeek.Saturday : Jour = "DroitRestoGrille_Sam"
        End Select
        ' The weekday column is aliased as Grille so the loop below reads the same column name for
        ' every day.
        Requete = "SELECT TSF_DroitResto.DroitResto_Borne, TSF_DroitRestoGrille." & Jour & " AS Grille "
        Requete += " FROM TSF_DroitResto "
        Requete += "   INNER JOIN TSF_DroitRestoGrille ON TSF_DroitResto.DroitResto_Id = TSF_DroitRestoGrille.DroitResto_Id "
        Requete += " WHERE TSF_DroitResto.DroitResto_En_Service "
        Requete += "   AND TSF_DroitResto.Appli_Id = " & CStr(_Appli) & " "
        Requete += "   AND TSF_DroitRestoGrille.DroitRestoGrille_Semaine = " & ConfigGeneral.Config_Semaine_Actuel & " "
        Requete += "   AND TSF_DroitResto.DroitResto_Id IN (" & DroitResto_Id & ") "
        DS2 = New DataSet
        If Not BDD.ExecuteSelect(Requete, "Liste", DS2) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        For Each DRRestoGrille In DS2.Tables(0).Rows
            ' The first grid containing a "1" is enough; RepasJour defaults to False when no row
            ' matches.
            If DRRestoGrille("Grille").ToString.IndexOf("1") > -1 Then
                RepasJour = True
                Exit For
            End If
        Next

        Return RepasJour

    End Function

    ''' <summary>
    ''' Shortcut for the Self application with no terminal check, -1 passed as the terminal.
    ''' </summary>
    Public Shared Function IsRepasPrevu(ByVal _Hote_Id As Integer, _
                                        ByVal _Jour As Date, _
                                        ByVal _Usage As Usage, _
                                        ByVal _NumSemaine As Integer) As Boolean

        Return IsRepasPrevu(_Hote_Id, _Jour, _Usage, -1, _NumSemaine, Appli.Self)

    End Function

    ''' <summary>
    ''' Like the overload above, but restricted to one usage and an explicit week, and optionally to
    ''' one terminal.
    ''' </summary>
    Public Shared Function IsRepasPrevu(ByVal _Hote_Id As Integer, _
                                        ByVal _Jour As Date, _
                                        ByVal _Usage As Usage, _
                                        ByVal _NumBorne As Integer, _
                                        ByVal _NumSemaine As Integer, _
                                        Optional ByVal _Appli As Appli = Appli.Self) As Boolean

        Dim Requete As String
        Dim DS As DataSet
        Dim DR, DRRestoGrille As DataRow
        Dim DroitResto_Id As String
        Dim DS2 As DataSet
        Dim RepasJour As Boolean
        Dim Jour As String

        '===== Récupération des droits de restauration =====
        Requete = "SELECT TSF_HoteDroitResto.DroitResto_Id "
        Requete += " FROM TSF_HoteDroitResto "
        Requete += "   INNER JOIN TSF_DroitResto ON TSF_HoteDroitResto.DroitResto_Id = TSF_DroitResto.DroitResto_Id"
        Requete += " WHERE Hote_Id = " & _Hote_Id
        ' Same two-source lookup as the first overload: per-guest rights, then regime rights only
        ' if none were found.
        Requete += "   AND Appli_Id =" & CStr(_Appli)
        DS = New DataSet
        If Not BDD.ExecuteSelect(Requete, "Liste", DS) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        '===== Rétro-compatibilité =====
        If DS.Tables(0).Rows.Count = 0 Then

            Requete = "SELECT DroitResto_Id "
            Requete += " FROM TSF_RegimeDroitResto "
            Requete += "   INNER JOIN TSF_Regime ON TSF_RegimeDroitResto.Regime_Id = TSF_Regime.Regime_Id "
            Requete += "   INNER JOIN TSF_Hote ON TSF_Regime.Regime_Id = TSF_Hote.Regime_Id "
            Requete += " WHERE TSF_Hote.Hote_Id = " & _Hote_Id & " "
            DS = New DataSet
            If Not BDD.ExecuteSelect(Requete, "Liste", DS) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

        End If

        '--- Aucune autorisation ---
        If DS.Tables(0).Rows.Count = 0 Then
            Return False
        End If

        '--- Récupérer les identifiants des droits de restauration ---
        DroitResto_Id = ""
        For Each DR In DS.Tables(0).Rows
            If DroitResto_Id <> "" Then
                DroitResto_Id += ", "
            End If
            DroitResto_Id &= DR("DroitResto_Id")
        Next

        '=== Récupérer la grille de restauration ===
        Jour = ""
        Select Case _Jour.DayOfWeek
            Case DayOfWeek.Sunday : Jour = "DroitRestoGrille_Dim"
            Case DayOfWeek.Monday : Jour = "DroitRestoGrille_Lun"
            Case DayOfWeek.Tuesday : Jour = "DroitRestoGrille_Mar"
            Case DayOfWeek.Wednesday : Jour = "DroitRestoGrille_Mer"
            Case DayOfWeek.Thursday : Jour = "DroitRestoGrille_Jeu"
            Case DayOfWeek.Friday : Jour = "DroitRestoGrille_Ven"
            Case DayOfWeek.Saturday : Jour = "DroitRestoGrille_Sam"
        End Select

        Requete = "SELECT TSF_DroitResto.DroitResto_Borne, TSF_DroitRestoGrille." & Jour & " AS Grille "
        Requete += " FROM TSF_DroitResto "
        Requete += "   INNER JOIN TSF_DroitRestoGrille ON TSF_DroitResto.DroitResto_Id = TSF_DroitRestoGrille.DroitResto_Id "
        Requete += " WHERE TSF_DroitResto.DroitResto_En_Service "
        Requete += "   AND TSF_DroitResto.Appli_Id = " & CStr(_Appli)
        ' Unlike the first overload, the grid must match this usage and the week passed by the
        ' caller rather than the configured current week.
        Requete += "   AND TSF_DroitRestoGrille.DroitRestoGrille_Usage = " & CStr(_Usage) & " "
        Requete += "   AND TSF_DroitRestoGrille.DroitRestoGrille_Semaine = " & _NumSemaine & " "
        Requete += "   AND TSF_DroitResto.DroitResto_Id IN (" & DroitResto_Id & ") "

        DS2 = New DataSet
        If Not BDD.ExecuteSelect(Requete, "Liste", DS2) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        For Each DRRestoGrille In DS2.Tables(0).Rows
            If DRRestoGrille("Grille").ToString.IndexOf("1") > -1 Then
                ' With a terminal given, a grid containing a "1" still counts only when the
                ' right's mask has that terminal's bit set. Such rows are skipped and the loop
                ' keeps looking.
                If _NumBorne <> -1 AndAlso Not Convert.IsBitTrue(CInt(DRRestoGrille("DroitResto_Borne")), _NumBorne) Then
                    Continue For
                End If
                RepasJour = True
                Exit For
            End If
        Next

        ' False when no grid row qualifies, including when the grid query returns no rows.
        Return RepasJour


    End Function

#End Region


End Class
