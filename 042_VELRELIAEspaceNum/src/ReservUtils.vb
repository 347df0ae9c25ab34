' Reconciles weekly meal reservations received from an online space with the local reservation
' records, then builds a fresh weekly summary for each authorised host to send back.
' PrepareReservData first opens one database transaction. For each incoming host it compares each
' day's local and online changes against the last synchronised count, inserting or deleting local
' passages or logging and emailing a refusal, and then commits. It then walks every authorised
' host through ReservParJour, which appends RESERVATION_SEMAINE records, and raises Result for
' progress. _DateDebut and _Hote_Id are shared instance state set inside PrepareReservData, so
' InsertReservWeb, DeleteReservWeb and ReservParJour only work after it has set them.
Imports VELRELIA.Global
Imports VELRELIA.DataClass
Imports VELRELIA.Database
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.Web
Imports VELRELIA.EspaceNum.ServiceClient

Public Class ReservUtils
    ''' <summary>
    ''' Every query and write in this class is filtered on this application and the usage on the
    ''' next line.
    ''' </summary>
    Friend Const APPLI As [Global].Appli = [Global].Appli.RESTAURANT
    Friend Const USAGE As [Global].Usage = [Global].Usage.MANGER

    ''' <summary>
    ''' Monday of the current week, set by PrepareReservData and used by ReservParJour as the first
    ''' day it scans.
    ''' </summary>
    Private _DateDebut As Date
    ''' <summary>
    ''' Host whose passages InsertReservWeb and DeleteReservWeb insert or delete, and whose id is
    ''' written into each output week; it must be set before those calls.
    ''' </summary>
    Private _Hote_Id As Integer = 0
    ''' <summary>
    ''' Incoming online data; PrepareReservData iterates it, so it needs the constructor that takes
    ''' the array.
    ''' </summary>
    Private _ReservWeb As HOTE_RESERVATION_SEMAINE()

    ''' <summary>
    ''' Times the summary built for each host in the second phase; the elapsed milliseconds are
    ''' written to the console.
    ''' </summary>
    Private diag As New Stopwatch

    Public ReadOnly Property ListeBornesSelfEspaceNum() As List(Of BORNE)
        Get
            Return ReservConfigGlobal.GetListeBornesSelfEspaceNum
        End Get
    End Property

    Public Sub New()
    End Sub

    ''' <summary>
    ''' General configuration is initialised before the incoming data is stored.
    ''' </summary>
    Public Sub New(ByVal reservWeb As HOTE_RESERVATION_SEMAINE())
        GlobalInit.InitConfigGeneral()
        _ReservWeb = reservWeb
    End Sub

    Public Sub DeleteReservData()
    End Sub

    ''' <summary>
    ''' Finds the next meal after the current time and returns the total reservations for it.
    ''' usageRepas is passed to both calls, so the total uses whatever value it holds after
    ''' GetNextRepas.
    ''' </summary>
    Public Function GetNbReservProchainRepas() As Integer
        Dim usageRepas As [Global].Usage
        Dim dtProchainRepas As Date = Reserv.GetNextRepas(Date.Now, APPLI, usageRepas)
        Dim NbReserv As Integer = Reserv.GetTotalReserv(dtProchainRepas, APPLI, usageRepas)
        Return NbReserv
    End Function

    Public Function PrepareReservData() As List(Of HOTE_RESERVATION_SEMAINE)
        Dim retour As New List(Of HOTE_RESERVATION_SEMAINE)

        Dim semaine As HOTE_RESERVATION_SEMAINE
        Dim hReserv As HoteReserv
        Dim i As Integer = 0
        ' Moves back to Monday and keeps the current time of day. On a Wednesday (DayOfWeek 3) it
        ' adds -3+1 = -2 days. On a Sunday (DayOfWeek 0) it adds +1, giving the following Monday.
        _DateDebut = Date.Now.AddDays(-CInt(Date.Today.DayOfWeek) + 1)
        ' Changes made during this run are recorded under the administration user.
        Variables.User_Id = +User.Administration
        ' Les modifications du portail sont faites dans une transaction, validée plus bas
        If Not (Variables.BDD.Open() AndAlso Variables.BDD.BeginTransaction(False)) Then
            Throw New Exception(Variables.BDD.ErrorMessage)
        End If
        ' Hosts allowed to reserve from _DateDebut, keyed by host id. Online entries whose
        ' hoteIdOrig is not a key are ignored.
        Dim dHotes As New HotesAutorisesReserv(_DateDebut)
        ' With no authorised host, only the Else branch runs: it commits the empty transaction and
        ' returns an empty list.
        If dHotes.Count > 0 Then
            Dim ConfigReservGlobal As New ReservConfigGlobal(_DateDebut)
            Dim resultReservAutorise As HoteReserv.ResultReservAutorise = HoteReserv.ResultReservAutorise.Autorise
            Dim Message As String = ""
            ' -1 means no specific self terminal is known for the week. It is reset at the start
            ' of each online week.
            Dim Borne_Self_Id As Integer = -1
            For Each Rsv As HOTE_RESERVATION_SEMAINE In _ReservWeb
                If Not dHotes.ContainsKey(Rsv.hoteIdOrig) Then
                    Continue For
                End If
                Dim hoteRsv As Hote = dHotes(Rsv.hoteIdOrig)

                ' 1. Charger la configuration de réservation de l'hôte
                If ConfigReservGlobal.InitReservHote(hoteRsv) = False Then
                    Log.LogSynchroOnLine("Impossible de charger la configuration pour l'hôte " & hoteRsv.Hote_Elenom & " " & hoteRsv.Hote_Elepre, False, MessageBoxIcon.Error)
                    Continue For
                End If

                ' Set here so the insert and delete helpers called below act on this host.
                _Hote_Id = Rsv.hoteIdOrig

                ' nouvelle logique
                hReserv = New HoteReserv(hoteRsv, ConfigReservGlobal)

                ' Number of self terminals. It bounds the 1..n search for an open terminal and
                ' sizes the all-terminals bit mask.
                Dim nbBornesSelfReserv As Integer = hReserv.ReservConfig.BornesSelf.Count

                Dim nbReserv As Integer

                For Each semWeb As RESERVATION_SEMAINE In Rsv.reservation
                    Borne_Self_Id = -1
                    ' recherche de la correspondance de la borne self id local 
                    If Not ConfigReservGlobal._BornesPartagees Then
                        ' A terminal id missing from BornesSelf raises an exception, which is
                        ' swallowed, so Borne_Self_Id stays -1 and the day is handled as not tied
                        ' to a terminal.
                        Try
                            Borne_Self_Id = hReserv.ReservConfig.BornesSelf(semWeb.RsvWebBorneIdOrig)
                        Catch
                        End Try
                    End If

                    Dim dateCourante As Date
                    Dim dateLundiSemWeb As Date

                    For Each rsvJ As RESERVATION_JOUR In semWeb.RsvWebJours

                        ' RsvWebDayOfWeek counts from 1 for Monday, so a value of 3 gives the
                        ' Monday of that ISO-style week plus 2 days, a Wednesday.
                        dateLundiSemWeb = VELRELIA.DateTime.DateTime.GetFirstDayFromWeek(semWeb.RsvWebSemaine, semWeb.RsvWebAnnee, DayOfWeek.Monday)
                        dateCourante = dateLundiSemWeb.AddDays(rsvJ.RsvWebDayOfWeek - 1)

                        ' nouvelle logique
                        nbReserv = hReserv.ReservConfig.GetNbReserv(dateCourante, Borne_Self_Id)
                        If Borne_Self_Id < 0 Then
                            ' si NON self partagé entre borne
                            ' si l'une des bornes self ouverte traitement OK
                            For iBorne As Integer = 1 To nbBornesSelfReserv
                                ' Stops at the first terminal that authorises the day. If none
                                ' does, the result and Message left are those of the last terminal
                                ' tried.
                                resultReservAutorise = hReserv.ReservAutorise(dateCourante, iBorne, Message)
                                If resultReservAutorise = HoteReserv.ResultReservAutorise.Autorise Then
                                    Exit For
                                End If
                            Next iBorne
                        Else
                            resultReservAutorise = hReserv.ReservAutorise(dateCourante, Borne_Self_Id, Message)
                        End If
                        Select Case resultReservAutorise
                            Case HoteReserv.ResultReservAutorise.Autorise
                                ' Both deltas are measured from the last synchronised count. With
                                ' last sync 2, local 3 and online 4, deltaRedis is +1 and
                                ' deltaEspaceNum is +2.
                                Dim deltaRedis As Integer = nbReserv - rsvJ.RsvWebDayReservDernSynchro
                                Dim deltaEspaceNum As Integer = rsvJ.RsvWebDayReserv - rsvJ.RsvWebDayReservDernSynchro
                                'Gestion des deltas
                                'Si 2 delta de signes contraires : on affecte pas la modif faite en espace numérique mais on previent le client par mail que ses données ne sont pas sychronisés
                                If ((deltaRedis < 0 AndAlso deltaEspaceNum > 0) OrElse (deltaRedis > 0 AndAlso deltaEspaceNum < 0)) Then
                                    SetEvenFiche(hReserv.Hote.Hote_Id, Acte.RESER_IMPOS_SAISIE_INTERNET, "Deux actions contradictoires ont été réalisées sur la réservation. L'action réalisée sur l'espace numérique n'est pas prise en compte.")
                                    If Not TraitementReservWebRefuse(dateCourante, hReserv.Hote.Hote_Emails, "Deux actions contradictoires ont été réalisées sur la réservation. L'action réalisée sur l'espace numérique n'est pas prise en compte.") Then
                                        SetEvenFiche(hReserv.Hote.Hote_Id, Acte.RESER_IMPOS_SAISIE_INTERNET, "Impossible d'envoyer un email pour le refus de réservation du " & dateCourante.ToLongDateString & " sur la borne " & Borne_Self_Id)
                                    End If
                                    ' Skips the rest of this day, so neither side's change is
                                    ' written for it.
                                    Continue For
                                End If

                                ' The online change is applied only when it is strictly larger in
                                ' magnitude. It is applied as the difference between the two
                                ' deltas: in the example +2 against +1, one passage is inserted.
                                ' With equal magnitudes, local data is left as it is.
                                If (Math.Abs(deltaEspaceNum) > Math.Abs(deltaRedis)) Then
                                    ' l'action ReservEspaceNum est prise en compte 
                                    Dim diffDelta As Integer = deltaEspaceNum - deltaRedis
                                    If diffDelta > 0 Then
                                        ' Ajout de réservation
                                        ' Self devinette pour insertion
                                        Dim BornesReserv As Integer
                                        If Borne_Self_Id < 0 Then
                                            ' Bit k-1 stands for terminal k. With no known
                                            ' terminal, all n bits are set: 3 terminals give 2^3-1
                                            ' = 7. Terminal 2 alone gives 2^1 = 2.
                                            BornesReserv = CInt(2 ^ nbBornesSelfReserv) - 1
                                        Else
                                            BornesReserv = CInt(2 ^ (Borne_Self_Id - 1))
                                        End If
                                        ' Inserts one passage per missing reservation. The balance
                                        ' check is repeated before each insert, and the first
                                        ' refusal stops the remaining inserts for that day.
                                        For iReserv As Integer = 0 To diffDelta - 1
                                            ' The insert is refused only when all four tests are
                                            ' False: the host is not a special case, both Reserv
                                            ' checks return False, and IsSoldeSuffisant returns
                                            ' False for this date and terminal. Any True lets the
                                            ' insert go ahead.
                                            If hReserv.Hote.Hote_Cas_Particulier = False AndAlso _
                                                    Reserv.IsReservEtabSoldeNegatif(hReserv.Hote.Etab_Id, hReserv.Hote.Hote_Elecom) = False AndAlso _
                                                    Reserv.IsReservSoldeInsuffisant(hReserv.Hote.HoteProfil_Reserve) = False AndAlso _
                                                    hReserv.IsSoldeSuffisant(dateCourante, Borne_Self_Id) = False Then
                                                ' The count reported is what is still left to
                                                ' insert. With diffDelta 3 and a refusal at iReserv
                                                ' 1, the message says 2 meals.
                                                SetEvenFiche(hReserv.Hote.Hote_Id, Acte.RESER_IMPOS_SAISIE_INTERNET, "Solde insuffisant pour réserver " & diffDelta - iReserv & " repas le " & dateCourante.ToLongDateString & " sur la borne " & Borne_Self_Id)
                                                If Not TraitementReservWebRefuse(dateCourante, hReserv.Hote.Hote_Emails, "Votre solde est insuffisant pour réserver sur la journée du " & dateCourante.ToLongDateString & ".") Then
                                                    SetEvenFiche(hReserv.Hote.Hote_Id, Acte.RESER_IMPOS_SAISIE_INTERNET, "Impossible d'envoyer un email pour le refus de réservation du " & dateCourante.ToLongDateString & " sur la borne " & Borne_Self_Id)
                                                End If
                                                Exit For
                                            Else
                                                ' A failed insert is logged but the loop continues
                                                ' with the next one.
                                                If InsertReservWeb(hReserv.Hote.Etab_Id, dateCourante, hReserv.ReservConfig.BorneReserv, BornesReserv) Then
                                                    nbReserv += 1
                                                Else
                                                    SetEvenFiche(hReserv.Hote.Hote_Id, Acte.RESER_IMPOS_SAISIE_INTERNET, "Impossible d'ajouter une réservation le " & dateCourante.ToLongDateString & " sur la borne " & Borne_Self_Id)
                                                End If
                                            End If
                                        Next
                                    ElseIf diffDelta < 0 Then
                                        ' suppression
                                        Dim BorneSelfToDelte As Integer
                                        ' -1 tells DeleteReservWeb not to filter on the self
                                        ' terminal column. Otherwise the single bit for that
                                        ' terminal is used, matching the mask stored at insert
                                        ' time.
                                        If Borne_Self_Id < 0 Then
                                            BorneSelfToDelte = -1
                                        Else
                                            BorneSelfToDelte = CInt(2 ^ (Borne_Self_Id - 1))
                                        End If

                                        ' Deletes as many passages as the negative difference.
                                        ' With a difference of -2, two rows are targeted.
                                        If DeleteReservWeb(dateCourante, BorneSelfToDelte, Math.Abs(diffDelta)) Then
                                            nbReserv += diffDelta
                                        Else
                                            SetEvenFiche(hReserv.Hote.Hote_Id, Acte.RESER_IMPOS_SAISIE_INTERNET, "Impossible de supprimer les réservations locales du " & dateCourante.ToLongDateString & " sur la borne " & Borne_Self_Id)
                                        End If
                                    End If

                                Else
                                    ' l'action ReservRedis est prise en compte : on ne fait rien
                                End If

                            ' A refused day is logged on the host's record and an email gives the
                            ' refusal reason. A second event is logged if the email cannot be
                            ' sent.
                            Case HoteReserv.ResultReservAutorise.Refuse
                                SetEvenFiche(hReserv.Hote.Hote_Id, Acte.RESER_IMPOS_SAISIE_INTERNET, "Réservation non autorisée le " & dateCourante.ToLongDateString & ", borne " & Borne_Self_Id & " : " & Message)

                                If Not TraitementReservWebRefuse(dateCourante, hReserv.Hote.Hote_Emails, Message) Then
                                    SetEvenFiche(hReserv.Hote.Hote_Id, Acte.RESER_IMPOS_SAISIE_INTERNET, "Impossible d'envoyer un email pour le refus de réservation du " & dateCourante.ToLongDateString & " sur la borne " & Borne_Self_Id)
                                End If
                            ' Any other authorisation result is only logged. No email is sent.
                            Case Else
                                SetEvenFiche(hReserv.Hote.Hote_Id, Acte.RESER_IMPOS_SAISIE_INTERNET, "Réservation impossible le " & dateCourante.ToLongDateString & ", borne " & Borne_Self_Id & " : " & Message)
                        End Select
                    Next
                Next semWeb
            Next Rsv

            ' valider la transaction
            If Not Variables.BDD.CommitTransaction(False) Then
                ' Failing to commit aborts the run with the database error, before any summary is
                ' built.
                Throw New Exception(Variables.BDD.ErrorMessage)
            End If

            ' Progress message is logged with the icon given here.
            Log.LogSynchroOnLine("Calcul des réservations en cours...", False, MessageBoxIcon.Error)

            ' The second phase covers every authorised host, not only those present in the online
            ' data.
            For Each hoteCourant As Hote In dHotes.Values
                _Hote_Id = hoteCourant.Hote_Id

                ' Hosts whose reservation configuration cannot be loaded get no output week at
                ' all.
                If ConfigReservGlobal.InitReservHote(hoteCourant) = False Then
                    ' il n'est pas autorisé à réserver. On passe au suivant
                    Continue For
                End If

                diag.Reset()
                diag.Start()

                ' i counts only hosts that pass the configuration check. It is sent as the
                ' progress value of the Result event.
                i += 1
                OnResult(New ResultEventArgs(String.Format("{0} {1}", hoteCourant.Hote_Elenom, hoteCourant.Hote_Elepre), i))

                Dim LstReservSem As New List(Of RESERVATION_SEMAINE)

                hReserv = New HoteReserv(hoteCourant, ConfigReservGlobal)

                ' traitement de chaque borne self
                Dim nbBornesSemaine As Short = 0

                ' With shared terminals, one pass collects all reservations without a terminal
                ' filter. Otherwise each BornesSelf key gets its own pass, and its weeks are
                ' tagged with that key.
                If ConfigReservGlobal._BornesPartagees Then
                    ' Ici TOUTES les réservations sont dispatchées de façon indifférenciée (au First Self Self)
                    ReservParJour(-1, hReserv, LstReservSem)
                Else
                    ' Ici TOUTES les réservations sont dispatchées de façon précise (sur la bonne borne Self)
                    For Each hSelf_Id As Integer In ConfigReservGlobal.BornesSelf.Keys
                        ReservParJour(hSelf_Id, hReserv, LstReservSem)
                    Next
                End If

                ' Instanciation de l'objet d'échange de données
                semaine = New HOTE_RESERVATION_SEMAINE
                ' Output weeks carry the local host id in hoteIdOrig. Each ...Specified flag is
                ' set so that the value is sent.
                semaine.hoteIdOrig = _Hote_Id
                semaine.hoteIdOrigSpecified = True
                semaine.reservation = LstReservSem.ToArray

                ' Ajout de l'objet à la collection
                retour.Add(semaine)
                diag.Stop()
                System.Console.WriteLine("***********  Temps {0} ms", diag.ElapsedMilliseconds)

            Next
        Else
            ' valider la transaction
            If Not Variables.BDD.CommitTransaction(False) Then
                ' Closes the transaction opened above even though nothing was changed.
                Throw New Exception(Variables.BDD.ErrorMessage)
            End If
        End If

        Return retour
    End Function

    Public Sub UpdateReservData()
    End Sub

    ''' <summary>
    ''' Builds one day record. Each value's Specified flag is set to True so it is serialised, and
    ''' the anomaly message is passed through as given, including Nothing.
    ''' </summary>
    Private Function AddRsvJour(ByVal DayOfWeek As Integer, ByVal Reserv As Integer, ByVal ReservHorsKiosk As Integer, ByVal MessageAnomalie As String) As RESERVATION_JOUR
        Dim ResultJour As New RESERVATION_JOUR
        ResultJour.RsvWebDayOfWeek = DayOfWeek
        ResultJour.RsvWebDayOfWeekSpecified = True
        ResultJour.RsvWebDayReserv = Reserv
        ResultJour.RsvWebDayReservSpecified = True
        ResultJour.RsvWebDayReservHorsKiosk = ReservHorsKiosk
        ResultJour.RsvWebDayReservHorsKioskSpecified = True
        ResultJour.RsvWebDayMsg = MessageAnomalie

        Return (ResultJour)
    End Function

    ''' <summary>
    ''' Builds one week record for a terminal key. A Nothing day list gives a Nothing day array
    ''' rather than an empty one.
    ''' </summary>
    Private Function AddRsvSemaine(ByVal BorneIdOrig As Integer, ByVal ListRsvJour As List(Of RESERVATION_JOUR), ByVal JoursAutorises As Integer, ByVal Annee As Integer, ByVal Semaine As Integer) As RESERVATION_SEMAINE
        Dim ResultSem As New RESERVATION_SEMAINE
        ResultSem.RsvWebBorneIdOrig = BorneIdOrig
        ResultSem.RsvWebBorneIdOrigSpecified = True

        If ListRsvJour Is Nothing Then
            ResultSem.RsvWebJours = Nothing
        Else
            ResultSem.RsvWebJours = ListRsvJour.ToArray
        End If

        ResultSem.RsvWebJoursAutorises = JoursAutorises
        ResultSem.RsvWebJoursAutorisesSpecified = True
        ResultSem.RsvWebAnnee = Annee
        ResultSem.RsvWebAnneeSpecified = True
        ResultSem.RsvWebSemaine = Semaine
        ResultSem.RsvWebSemaineSpecified = True

        Return (ResultSem)
    End Function

    ''' <summary>
    ''' Scans day by day from _DateDebut and appends a week record each Sunday for each submitted
    ''' week. It continues until nbSemaines submitted weeks are collected, then jumps forward to
    ''' later weeks that still hold reservations. Borne_Id -1 means no terminal filter; any other
    ''' value is a BornesSelf key mapped to the local self id.
    ''' </summary>
    Private Sub ReservParJour(ByVal Borne_Id As Integer, ByVal hReserv As HoteReserv, ByRef lstReservSem As List(Of RESERVATION_SEMAINE))
        Dim Borne_Self_Id As Integer = -1
        Dim nbBornesSelfReserv As Integer
        Dim nbReserv As Integer
        Dim nbReservHorsKiosk As Integer
        Dim jourSemEnCours As Integer
        Dim semSoumise As Boolean
        Dim semAutorise As Boolean
        Dim dtCourant As Date
        Dim Message As String = Nothing
        Dim AnneeCourante As Integer
        Dim resultReservAutorise As HoteReserv.ResultReservAutorise = HoteReserv.ResultReservAutorise.Autorise
        Dim ListRsvJour As List(Of RESERVATION_JOUR) = Nothing
        Dim jourSemAutorise As Integer
        Dim nbSemaine As Short = 0
        Dim reformat As Boolean = True
        Dim nextWeek As Boolean = True
        Dim nbSemaines As Integer = 8
        ' Stays True after a jump to a later week with reservations, which keeps the loop running
        ' past the nbSemaines limit.
        Dim isBoucleWhile As Boolean = False ' à la premiere semaine d'une boucle while false 

        nbBornesSelfReserv = hReserv.ReservConfig.BornesSelf.Count
        If Borne_Id <> -1 Then
            Borne_Self_Id = hReserv.ReservConfig.BornesSelf(Borne_Id)
        End If

        dtCourant = _DateDebut

        ' AndAlso binds tighter than OrElse. The loop runs while fewer weeks have been counted, or
        ' while exactly nbSemaines are counted and the day is not a Monday, or while a jump has
        ' just been made.
        While (nbSemaine < nbSemaines OrElse (nbSemaine = nbSemaines AndAlso dtCourant.DayOfWeek <> DayOfWeek.Monday OrElse isBoucleWhile))

            If reformat Then
                ' AnneeCourante receives the week number of the first day processed, and again
                ' after each Sunday. It is passed as the week argument to AddRsvSemaine.
                AnneeCourante = VELRELIA.DateTime.DateTime.GetWeekOfYear(dtCourant, DayOfWeek.Monday)
                reformat = False
            End If

            jourSemEnCours = VELRELIA.DateTime.DateTime.GetDayOfWeek(dtCourant)
            nbReserv = hReserv.ReservConfig.GetNbReserv(dtCourant, Borne_Self_Id)


            ' Only today or later and open days are checked for authorisation. Past or closed days
            ' still contribute their counts below.
            If dtCourant >= Date.Today AndAlso [Global].Data.IsJourOuvre(hReserv.Hote.Etab_Id, dtCourant) Then

                ' resultReservAutorise carries over from earlier days. Once it is Aucune, every
                ' later open day marks the week as submitted without being checked again.
                If resultReservAutorise = HoteReserv.ResultReservAutorise.Aucune Then
                    semSoumise = True
                ElseIf hReserv.ReservConfig.IsJourVacances(dtCourant) = False Then
                    semSoumise = True

                    If Borne_Self_Id < 0 Then
                        ' Si10x20 la première borne disponible
                        For i As Integer = 1 To nbBornesSelfReserv
                            resultReservAutorise = hReserv.ReservAutorise(dtCourant, i, Message)
                            If resultReservAutorise = HoteReserv.ResultReservAutorise.Autorise Then
                                Exit For
                            End If
                        Next
                    Else
                        ' le self est partagé par bornes SELF
                        resultReservAutorise = hReserv.ReservAutorise(dtCourant, Borne_Self_Id, Message)
                    End If

                    If resultReservAutorise = HoteReserv.ResultReservAutorise.Autorise Then
                        ' Sets the bit for this day's index in the weekly authorised-days mask.
                        jourSemAutorise = SetBit(jourSemAutorise, jourSemEnCours, True)
                    End If
                End If
            End If

            nbReservHorsKiosk = hReserv.ReservConfig.GetNbReservHorsKiosk(dtCourant, Borne_Self_Id)

            ' A day record is written only when there are reservations, off-kiosk reservations or
            ' a message. The message is then cleared so it is not repeated on the next day.
            If nbReserv > 0 OrElse nbReservHorsKiosk > 0 OrElse Message IsNot Nothing Then
                If ListRsvJour Is Nothing Then
                    ListRsvJour = New List(Of RESERVATION_JOUR)
                End If

                ListRsvJour.Add(AddRsvJour(jourSemEnCours, nbReserv, nbReservHorsKiosk, Message))
                Message = Nothing
            End If

            ' Sunday closes the week. Only a submitted week is appended and counted. The year is
            ' taken from the Monday six days earlier, so a week that spans the new year keeps the
            ' year in which it began.
            If dtCourant.DayOfWeek = DayOfWeek.Sunday Then
                reformat = True
                If semSoumise Then
                    lstReservSem.Add(AddRsvSemaine(Borne_Id, ListRsvJour, jourSemAutorise, dtCourant.AddDays(-6).Year, AnneeCourante))
                    nbSemaine += 1
                End If

                ' Resets the per-week flags, the day list and the message so the next week starts
                ' empty.
                jourSemAutorise = 0
                semSoumise = False
                ListRsvJour = Nothing
                Message = Nothing

                '  Pour ressortir de la boucle while on recherche une nouvelle semaine après la semaine X 
                '  Uniquement si c'est la semaine de nbSemaines atteint
                If nbSemaine >= nbSemaines Then
                    ' Looks for the next reservation after this Sunday. When one is found, the
                    ' scan moves to the Monday of that week, and Continue While skips the one-day
                    ' step so that Monday is processed. When none is found, the flag is cleared
                    ' and the loop ends on the following Monday.
                    Dim NewDtcourant As Date = Reserv.GetNextReserv(hReserv.Hote.Hote_Id, dtCourant.Date.AddDays(1), [Global].Appli.RESTAURANT, [Global].Usage.MANGER, Borne_Self_Id)
                    If NewDtcourant <> Nothing Then
                        ' Repositionne dtCourant sur le lundi de la semaine trouvée
                        dtCourant = VELRELIA.DateTime.DateTime.GetFirstDayFromWeek(NewDtcourant, DayOfWeek.Monday)
                        isBoucleWhile = True
                        Continue While
                    End If
                    isBoucleWhile = False
                End If
            End If
            dtCourant = dtCourant.AddDays(1)
        End While

    End Sub

    Private Function InsertReservWeb(ByVal etabId As Integer, ByVal dtDate As Date, ByVal BorneReserv As Integer, ByVal BorneSelf As Integer) As Boolean
        ' Saves one passage for _Hote_Id with the self terminal mask and reservation terminal. An
        ' event is logged whatever the save returns.
        Dim retour As Boolean = Reserv.SavePassage(_Hote_Id, etabId, dtDate, APPLI, USAGE, BorneSelf, BorneReserv, False, False, [Global].Utils.GetNumSerie.ToString, False)
        SetEvenFiche(_Hote_Id, Acte.RESER_IMPOS_SAISIE_INTERNET, "Réservation par Internet du " & dtDate.ToShortDateString & " créée sur la borne self " & BorneSelf)
        Return retour
    End Function

    ''' <summary>
    ''' The inner SELECT picks at most nbPassageToDelete passages of _Hote_Id for the date. They
    ''' must have a reservation terminal, and, unless BorneSelf is -1, match that self mask. An
    ''' event naming the count is logged whatever the delete returns, and none is logged for zero.
    ''' </summary>
    Private Function DeleteReservWeb(ByVal dtDate As Date, ByVal BorneSelf As Integer, ByVal nbPassageToDelete As Integer) As Boolean
        Dim retour As Boolean

        Dim req As String = "  DELETE FROM RSV_Passage "
        req &= " WHERE Passage_Id IN ("
        req &= "   SELECT Passage_Id"
        req &= "   FROM RSV_Passage "
        req &= "   WHERE Hote_Id = " & _Hote_Id
        req &= "   AND   Passage_Usage = " & USAGE
        req &= "   AND   Appli_Id = " & APPLI
        req &= "   AND   Passage_Borne_Reserv IS NOT NULL "
        If BorneSelf <> -1 Then
            req &= "   AND   Passage_Borne_Self = " & BorneSelf
        End If
        req &= "   AND Passage_Reserv_Pour = " & ToDateBDD(CStr(dtDate))
        req &= "   LIMIT " & nbPassageToDelete
        req &= " ) "
        retour = Variables.BDD.ExecuteDelete(req)

        If nbPassageToDelete = 1 Then
            SetEvenFiche(_Hote_Id, Acte.RESER_IMPOS_SAISIE_INTERNET, "1 réservation par Internet du " & dtDate.ToShortDateString & " supprimée, borne self " & BorneSelf)
        ElseIf nbPassageToDelete > 1 Then
            SetEvenFiche(_Hote_Id, Acte.RESER_IMPOS_SAISIE_INTERNET, nbPassageToDelete & " réservations par Internet du " & dtDate.ToShortDateString & " supprimées, borne self " & BorneSelf)
        End If
        Return retour
    End Function

    ''' <summary>
    ''' Returns the reservation end value per host type for a reservation terminal. The first row
    ''' for each type is kept. A failed query or no rows gives an empty dictionary.
    ''' </summary>
    Public Shared Function SelectReservConfigFinReserv(ByVal borneReserv As Integer) As Dictionary(Of [Global].TypeHote, String)
        Dim dicConfig As New Dictionary(Of [Global].TypeHote, String)
        Dim req2 As String = "SELECT DISTINCT Reserv_Fin, Reserv_Elecom "
        req2 &= "   FROM RSV_Reserv "
        req2 &= " WHERE Appli_Id = " & APPLI
        req2 &= "   AND Reserv_Usage = " & USAGE
        req2 &= "   AND Reserv_Borne_Reserv = " & borneReserv
        Dim ds2 As New DataSet
        Dim TypeHote As [Global].TypeHote
        If Variables.BDD.ExecuteSelect(req2, "Liste", ds2) Then
            If ds2.Tables(0).Rows.Count > 0 Then
                For Each dRow As DataRow In ds2.Tables(0).Rows
                    TypeHote = CType(CInt(dRow("Reserv_Elecom")), [Global].TypeHote)
                    If Not dicConfig.ContainsKey(TypeHote) Then
                        dicConfig.Add(TypeHote, CStr(dRow("Reserv_Fin")))
                    End If
                Next
            End If
        End If
        Return dicConfig
    End Function

    ''' <summary>
    ''' Returns the result of the email attempt. Callers treat False as a failed send.
    ''' </summary>
    Private Function TraitementReservWebRefuse(ByVal dateRsv As Date, ByVal emailsHote As String, ByVal cause As String)
        Return EnvoyerMailPourReservationRefusee(dateRsv, emailsHote, cause)
    End Function

    ''' <summary>
    ''' A blank SMTP server or port counts as success without sending. The sender is the first
    ''' establishment configuration, and an empty sender address returns False. Exceptions raised
    ''' inside the Try, such as an invalid address or a send failure, return False.
    ''' </summary>
    Private Function EnvoyerMailPourReservationRefusee(ByVal dateRsv As Date, ByVal emailsHote As String, ByVal cause As String) As Boolean
        Dim smtpServeur As String = Variables.ListParametre("SmtpServeur").Parametre_Valeur
        Dim smtpPort As String = Variables.ListParametre("SmtpPort").Parametre_Valeur
        Try
            'Si pas de serveur smtp, ne continue pas
            If smtpServeur.Trim = "" OrElse _
                smtpPort.Trim = "" Then
                'Rien a envoyer 
                Return True
            End If
            ' Configuration du mail
            Dim fromEtab As TSF_EtabConfig = Nothing
            For Each etab As TSF_EtabConfig In Variables.ListEtabConfig.Values
                fromEtab = etab
                ' prend le premier etab pour le cas d accueil
                Exit For
            Next
            Dim emailFrom As String = fromEtab.EtabInfos_Mail
            If emailFrom = "" Then
                Return False
            End If

            Dim personneFrom As New System.Net.Mail.MailAddress(emailFrom, fromEtab.Etab_Nom)
            ' emailsHote is used as a single recipient address.
            Dim personneTo As New System.Net.Mail.MailAddress(emailsHote)
            Dim Objet As String = "Réservation de repas sur l'espace numérique LorbeVo impossible"
            Dim Corps As String = "Bonjour," & vbNewLine & _
                                    "La modification de la réservation du  " & dateRsv.ToLongDateString & _
                                    " effectuée sur l'espace numérique de votre établissement est impossible pour la raison suivante :" & _
                                    vbNewLine & _
                                    cause
            ' Login, SSL and credential settings come from the parameter list, and the stored SMTP
            ' password is decrypted before use.
            Dim EmailErreur As Mail = New Mail( _
            personneFrom, _
            personneTo, _
            Objet, _
            Corps, _
            smtpServeur, smtpPort, CBool(Variables.ListParametre("SmtpLoginRequis").Parametre_Valeur), Variables.ListParametre("SmtpLogin").Parametre_Valeur, _
            CrypteDecrypte.DecryptedData(Variables.ListParametre("SmtpPwd").Parametre_Valeur), CBool(Variables.ListParametre("SmtpPwdSecure").Parametre_Valeur), CBool(Variables.ListParametre("SmtpFullSSL").Parametre_Valeur), 0)
            EmailErreur.Send()

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Signature of the progress event raised once per processed host during the summary phase.
    ''' </summary>
    Public Delegate Sub ResultHandler(ByVal sender As Object, ByVal e As ResultEventArgs)

    Public Event Result As ResultHandler

    ''' <summary>
    ''' Raises Result with this instance as sender. It is overridable so a derived class can
    ''' intercept progress.
    ''' </summary>
    Protected Overridable Sub OnResult(ByVal result As ResultEventArgs)
        RaiseEvent Result(Me, result)
    End Sub
End Class

''' <summary>
''' Carries a host's last and first names and the running host counter for progress display.
''' Progress returns the counter as a string.
''' </summary>
Public Class ResultEventArgs
    Private _HoteNomPrenom As String = ""
    Private _Progress As Integer = 0

    Public ReadOnly Property HoteNomPrenom() As String
        Get
            Return _HoteNomPrenom
        End Get
    End Property

    Public ReadOnly Property Progress() As String
        Get
            Return CStr(_Progress)
        End Get
    End Property

    Public Sub New(ByVal hoteNomPrenom As String, ByVal progress As Integer)
        _HoteNomPrenom = hoteNomPrenom
        _Progress = progress
    End Sub
End Class
