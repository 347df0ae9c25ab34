' Pushes consumption and host-history data to the Adoria web services and pulls reservations back
' for the establishments linked to the TalsavoAdoria specificity. The scheduled entry point asks
' GetSousActeASynchroniser which sub-acts are due and runs the matching Executer routine. Each
' routine turns an establishment id or list into a comma-separated string, skips establishments
' whose option is off, and calls the proxy with GetKey for that establishment. It builds a text
' report per establishment, records it through Evenement.SetEvenSynchro and can show it in a
' MessageBox. SaveData writes payloads to timestamped XML files under AppDir\Temp\Talsavo-Adoria
' and zips the folder once it holds 30 XML files.
Imports VELRELIA.Global
Imports VELRELIA.Global.Variables
Imports Hote = VELRELIA.AdoriaClientWS.Hote
Imports Conso = VELRELIA.AdoriaClientWS.Conso
Imports Reserv = VELRELIA.AdoriaClientWS.Reserv

''' <summary>
''' Adds shared synchronisation entry points on top of the inherited class; the instance constructor
''' only forwards the establishment id.
''' </summary>
Public Class CollectiviteTalsavoAdoria
    Inherits VELRELIA.Global.CollectiviteTalsavoAdoria

    ''' <summary>
    ''' Relative to AppDir; GetPathXml appends it, so every saved XML file and archive zip lands in
    ''' AppDir\Temp\Talsavo-Adoria.
    ''' </summary>
    Private Const DIR_TEMP As String = "\Temp\Talsavo-Adoria"

    ''' <summary>
    ''' The default -1 is passed unchanged to the base constructor.
    ''' </summary>
    Public Sub New(Optional Etab_Id As Integer = -1)
        MyBase.New(Etab_Id)
    End Sub

    ''' <summary>
    ''' Runs each sub-act that GetSousActeASynchroniser marks as due at Now, always for all
    ''' establishments (-1) and without message boxes. Each failed sub-act adds a dash-prefixed line
    ''' to sError. Returns True only when no line was added; on an exception sError gets the message
    ''' and the function returns the default False.
    ''' </summary>
    Public Shared Function ExecuterSynchroVersServeursTalsavoAdoria(ByRef sError As String) As Boolean
        Dim returnValue As Boolean
        Dim retConsos As Boolean = False
        Dim retHote As Boolean = True

        Try
            sError = ""
            ' Dictionary.Item throws KeyNotFoundException if a sub-act is missing from the
            ' dictionary, which lands in the Catch below.
            Dim dicoSynchro As Dictionary(Of SousActe, Boolean) = GetSousActeASynchroniser(Now)

            If dicoSynchro.Item(SousActe.ConsosTalsavo) Then
                ' dateDebut and dateFin are both Now; how they bound the data is left to
                ' GetConsos.
                retConsos = ExecuterSynchroConsosVersServeursTalsavoAdoria(-1, Now, Now, False)
                If Not retConsos Then
                    sError &= "- Synchro. consommations"
                End If
            End If

            If dicoSynchro.Item(SousActe.HotesTalsavo) Then
                If Not ExecuterSynchroHoteVersServeursTalsavoAdoria(-1, False) Then
                    ' The IIf adds a newline only when an earlier failure already wrote to sError,
                    ' so failures of consumptions and hosts give two separate lines.
                    sError &= IIf(String.IsNullOrEmpty(sError), "", ControlChars.NewLine) & "- Synchro. historique des hôtes"
                End If
            End If

            If dicoSynchro.Item(SousActe.ReservTalsavo) Then
                ' Date.MinValue equals the #00:00:00# default of the callee, so the window falls
                ' back to today from 00:00:00 to 23:59:59.
                If Not ExecuterSynchroReservVersServeursTalsavoAdoria(-1, False, Date.MinValue, Date.MinValue) Then
                    sError &= IIf(String.IsNullOrEmpty(sError), "", ControlChars.NewLine) & "- Synchro. des réservations"
                End If
            End If

            If dicoSynchro.Item(SousActe.PaiementTalsavo) Then
                If Not retHote Then
                    sError &= IIf(String.IsNullOrEmpty(sError), "", ControlChars.NewLine) & "- Synchro. des paiements"
                End If
            End If

            ' With one failure the result reads 'Erreurs sur : ', a newline, a tab, '- Synchro.
            ' consommations', a newline, then the hint to the events menu.
            If sError = "" Then
                returnValue = True
            Else
                sError = "Erreurs sur : " & ControlChars.NewLine & ControlChars.Tab & sError & ControlChars.NewLine
                sError &= "Consultez le menu 'Aide/Evénements de synchronisation' pour plus de détails."
                returnValue = False
            End If

        Catch ex As Exception
            sError = "Erreur : " & ex.Message & ControlChars.NewLine
        End Try

        Return returnValue
    End Function

    ''' <summary>
    ''' Sends consumption data for one establishment (iEtabId &gt;= 1), or for the list from
    ''' GetListeEtabConcernes when iEtabId &lt; 1. For each establishment it builds a SalesMessage
    ''' with GetConsos, saves it as XML, posts it with SendSales and appends the returned messages
    ''' to the report. The result is True when the gathered service messages contain "ok" in any
    ''' case.
    ''' </summary>
    Public Shared Function ExecuterSynchroConsosVersServeursTalsavoAdoria(iEtabId As Integer, dateDebut As Date, dateFin As Date, bAfficherMessage As Boolean) As Boolean
        Dim returnValue As Boolean = False
        Dim sMsgAllEtabs As String = ""
        Dim sMsgError As String = ""
        Dim bErrorMsgAlreadyDisplayed As Boolean = False
        Dim iEtab As Integer
        Dim sMsgReturn As String = ""
        Dim client As New Conso.ServiceCateringSales

        Try
            ' Stops the HTTP client from sending 'Expect: 100-continue' and waiting for the
            ' interim reply before the body. This is a process-wide ServicePointManager setting.
            System.Net.ServicePointManager.Expect100Continue = False

            Dim data As Conso.SalesMessage
            Dim listRetour() As Conso.result
            ' Implicit Integer-to-String conversion, so a single id becomes a one-element list for
            ' the Split below.
            Dim sListeEtab As String = iEtabId
            If iEtabId < 1 Then
                sListeEtab = Collectivite.GetListeEtabConcernes(CollectiviteSpecificite.TalsavoAdoria)
            End If

            ' Each piece goes through CInt; a non-numeric entry throws and ends the whole loop in
            ' the Catch.
            For Each sEtab As String In sListeEtab.Split(",")
                iEtab = CInt(sEtab)

                If sMsgAllEtabs.Length > 0 Then
                    sMsgAllEtabs &= ControlChars.NewLine & ControlChars.NewLine
                End If
                sMsgAllEtabs &= ListEtabConfig.Item(iEtab).Etab_Nom & " : "

                ' GetOptionActives is indexed by sub-act. An establishment without consumptions
                ' enabled gets a notice in the report and no call to the service.
                If Not GetOptionActives(iEtab).Item(SousActe.ConsosTalsavo) Then
                    sMsgAllEtabs &= "consommations non activées pour cet établissement." & ControlChars.NewLine
                    Continue For
                End If

                ' sMsgError is read after the call to detect failure. In the Else branch
                ' bErrorMsgAlreadyDisplayed takes bAfficherMessage, so the final MessageBox is
                ' suppressed once that path ran with messages enabled.
                data = GetConsos(iEtab, dateDebut, dateFin, sMsgError, bAfficherMessage)

                If sMsgError = "" Then
                    ' The payload is written to disk before sending, so the file exists even if
                    ' SendSales throws.
                    SaveData(data, GetPathXml("AdoriaConso"))
                    listRetour = client.SendSales(GetKey(iEtab), data)
                    If listRetour.Length > 0 Then
                        For Each result As Conso.result In listRetour
                            sMsgReturn &= result.message & ControlChars.NewLine

                            ' This is a case-insensitive substring test on the text gathered so
                            ' far. The first match triggers UpdateNumDocument and stops reading
                            ' further results.
                            If sMsgReturn.ToLower.Contains("ok") Then
                                UpdateNumDocument(iEtabId)
                                Exit For
                            End If
                        Next
                    End If
                    sMsgAllEtabs &= sMsgReturn
                Else
                    bErrorMsgAlreadyDisplayed = bAfficherMessage
                    sMsgAllEtabs &= sMsgError
                End If
            Next

            ' For example, a service message 'Traitement OK' lowers to 'traitement ok', which
            ' contains 'ok', so the result is True.
            returnValue = sMsgReturn.ToLower.Contains("ok")

        Catch ex As Exception
            sMsgAllEtabs &= ex.Message
        End Try

        Try
            ' Recorded under Acte.Reservation, with the sub-act marking consumptions. Any failure
            ' while recording is swallowed, so it does not change the return value.
            Evenement.SetEvenSynchro(Acte.Reservation, returnValue, sMsgAllEtabs, Now, SousActe.ConsosTalsavo)
        Catch
        End Try

        If bAfficherMessage AndAlso Not bErrorMsgAlreadyDisplayed Then
            ' IIf returns Object, so the result is cast back to MessageBoxIcon.
            MessageBox.Show(sMsgAllEtabs, Application.ProductName, MessageBoxButtons.OK, CType(IIf(returnValue, MessageBoxIcon.Information, MessageBoxIcon.Error), MessageBoxIcon))
        End If

        Return returnValue
    End Function

    ''' <summary>
    ''' Posts the host history from GetHistoHote for each selected establishment, one host per web
    ''' call through PostHotes. While it runs, the main form's progress bar is shown if fMain
    ''' exists. Hosts are sent only where the ReservTalsavo option is active. Returns True when the
    ''' loop finishes without an exception; per-host service replies only go into the report.
    ''' </summary>
    Public Shared Function ExecuterSynchroHoteVersServeursTalsavoAdoria(iEtabId As Integer, bAfficherMessage As Boolean) As Boolean
        Dim returnValue As Boolean = False
        Dim sMsgAllEtabs As String = ""
        Dim sMsgError As String = ""
        Dim bErrorMsgAlreadyDisplayed As Boolean = False
        Dim iEtab As Integer
        Dim client As New Hote.ExternalTrade
        Dim data As Hote.postMessage

        Try
            System.Net.ServicePointManager.Expect100Continue = False

            ' fMain may be Nothing, and the progress bar is touched only when a main form exists.
            If Not fMain Is Nothing Then
                fMain.ProgressBar.Visible = True
            End If

            ' A 5000 ms limit per request. A slower call throws into the Catch, which skips all
            ' remaining establishments.
            client.Timeout = 5000
            Dim sListeEtab As String = iEtabId
            If iEtabId < 1 Then
                sListeEtab = Collectivite.GetListeEtabConcernes(CollectiviteSpecificite.TalsavoAdoria)
            End If

            For Each sEtab As String In sListeEtab.Split(",")
                iEtab = CInt(sEtab)

                If sMsgAllEtabs.Length > 0 Then
                    sMsgAllEtabs &= ControlChars.NewLine & ControlChars.NewLine
                End If
                sMsgAllEtabs &= ListEtabConfig.Item(iEtab).Etab_Nom & " : "

                If Not GetOptionActives(iEtab).Item(SousActe.ReservTalsavo) Then
                    sMsgAllEtabs &= "réservation non activée pour cet établissement." & ControlChars.NewLine
                    Continue For
                End If

                data = GetHistoHote(iEtab, sMsgError, bAfficherMessage)

                ' A Nothing payload with no error text still takes the Else branch and appends an
                ' empty sMsgError.
                If sMsgError = "" AndAlso Not data Is Nothing Then
                    Dim sRetourPost As String = ""
                    sRetourPost = PostHotes(client, data, iEtab)
                    sMsgAllEtabs &= sRetourPost
                Else
                    bErrorMsgAlreadyDisplayed = bAfficherMessage
                    sMsgAllEtabs &= sMsgError
                End If
            Next

            ' Disposed here on success and in the Catch on failure, since no Finally block is
            ' used.
            client.Dispose()

            returnValue = True
            If Not fMain Is Nothing Then
                fMain.ProgressBar.Visible = False
            End If
        Catch ex As Exception
            sMsgAllEtabs &= ex.Message
            If Not fMain Is Nothing Then
                fMain.ProgressBar.Visible = False
            End If
            If Not client Is Nothing Then
                client.Dispose()
            End If
        End Try

        Try
            ' Same event act as the other routines, tagged with the HotesTalsavo sub-act.
            Evenement.SetEvenSynchro(Acte.Reservation, returnValue, sMsgAllEtabs, Now, SousActe.HotesTalsavo)
        Catch
        End Try

        If bAfficherMessage AndAlso Not bErrorMsgAlreadyDisplayed Then
            MessageBox.Show(sMsgAllEtabs, Application.ProductName, MessageBoxButtons.OK, CType(IIf(returnValue, MessageBoxIcon.Information, MessageBoxIcon.Error), MessageBoxIcon))
        End If

        Return returnValue
    End Function

    ''' <summary>
    ''' Fetches reservations from the service for each selected establishment over a date window and
    ''' applies them locally through SetReserv. The report counts added and deleted reservations.
    ''' When the service returns no getMessage, its result messages are reported instead. Texts from
    ''' SetReserv's result go into sAdoriaLogTalsavo, which is written to the log file once after
    ''' the loop.
    ''' </summary>
    Public Shared Function ExecuterSynchroReservVersServeursTalsavoAdoria(iEtabId As Integer, bAfficherMessage As Boolean, Optional dateDebut As Date = #00:00:00#, Optional dateFin As Date = #00:00:00#) As Boolean
        Dim returnValue As Boolean = False
        Dim sMsgAllEtabs As String = ""
        Dim sMsgError As String = ""
        Dim bErrorMsgAlreadyDisplayed As Boolean = False
        Dim iEtab As Integer
        Dim client As New Reserv.ExternalTrade
        Dim reponse As Reserv.getMessage = Nothing
        Dim listRetourAdoria() As Reserv.result
        Dim result As New CollectiviteTalsavoAdoria.ReservResult
        Dim sAdoriaLogTalsavo As String = ""

        Try
            System.Net.ServicePointManager.Expect100Continue = False

            Dim sListeEtab As String = iEtabId
            If iEtabId < 1 Then
                sListeEtab = Collectivite.GetListeEtabConcernes(CollectiviteSpecificite.TalsavoAdoria)
            End If

            For Each sEtab As String In sListeEtab.Split(",")
                iEtab = CInt(sEtab)

                If sMsgAllEtabs.Length > 0 Then
                    sMsgAllEtabs &= ControlChars.NewLine & ControlChars.NewLine
                End If
                sMsgAllEtabs &= ListEtabConfig.Item(iEtab).Etab_Nom & " : "

                If Not GetOptionActives(iEtab).Item(SousActe.ReservTalsavo) Then
                    sMsgAllEtabs &= "réservation non activée pour cet établissement." & ControlChars.NewLine
                    Continue For
                End If

                ' Defaults are filled during the first enabled establishment's pass. Because these
                ' are parameters, later establishments reuse the same window.
                If dateDebut = #00:00:00# Then
                    dateDebut = New Date(Today.Year, Today.Month, Today.Day, 0, 0, 0)
                End If
                If dateFin = #00:00:00# Then
                    dateFin = New Date(Today.Year, Today.Month, Today.Day, 23, 59, 59)
                End If

                ' reponse receives the payload through the proxy's last argument; the returned
                ' array carries status messages.
                listRetourAdoria = client.get(GetKey(iEtab), dateDebut, True, dateFin, True, reponse)

                ' Cleared before SetReserv. Its success branch reads Message, TotalReserv and
                ' SupprimeReserv from it.
                result = Nothing
                ' When reponse is Nothing, data.GetType inside SaveData throws there and is only
                ' logged, so no file is written.
                SaveData(reponse, GetPathXml("AdoriaReserv"))
                If Not IsNothing(reponse) Then
                    If SetReserv(reponse.data, sMsgError, result) Then
                        sMsgAllEtabs &= "Traitement OK."
                        sAdoriaLogTalsavo &= result.Message

                        If result.TotalReserv > 0 Then
                            ' {1} is used twice for plural agreement: 1 gives '1 réservation
                            ' ajoutée.', 3 gives '3 réservations ajoutées.'
                            sMsgAllEtabs &= ControlChars.NewLine & String.Format("{0} réservation{1} ajoutée{1}.", result.TotalReserv, IIf(result.TotalReserv > 1, "s", ""))
                        Else
                            sMsgAllEtabs &= ControlChars.NewLine & "Aucune réservation ajoutée."
                        End If

                        If result.SupprimeReserv > 0 Then
                            sMsgAllEtabs &= ControlChars.NewLine & String.Format("{0} réservation{1} supprimée{1}.", result.SupprimeReserv, IIf(result.SupprimeReserv > 1, "s", ""))
                        Else
                            sMsgAllEtabs &= ControlChars.NewLine & "Aucune réservation supprimée."
                        End If
                    Else
                        sMsgAllEtabs &= sMsgError
                    End If
                Else
                    Dim sMsgReturn As String = ""

                    If listRetourAdoria.Length > 0 Then
                        For Each itemResult As Reserv.result In listRetourAdoria
                            sMsgReturn &= itemResult.message & ControlChars.NewLine
                        Next
                    End If
                    sMsgAllEtabs &= sMsgReturn

                End If
            Next

            ' Set only after every establishment is processed; SetReserv failures and service
            ' messages do not change it.
            returnValue = True
        Catch ex As Exception
            sMsgAllEtabs &= ex.Message
        End Try
        ' Runs even after an exception and writes whatever was gathered, which may be an empty
        ' string.
        Call LogTalsavoAdoria(sAdoriaLogTalsavo)

        Try
            Evenement.SetEvenSynchro(Acte.Reservation, returnValue, sMsgAllEtabs, Now, SousActe.ReservTalsavo)
        Catch
        End Try

        If bAfficherMessage AndAlso Not bErrorMsgAlreadyDisplayed Then
            MessageBox.Show(sMsgAllEtabs, Application.ProductName, MessageBoxButtons.OK, CType(IIf(returnValue, MessageBoxIcon.Information, MessageBoxIcon.Error), MessageBoxIcon))
        End If

        Return returnValue
    End Function

    ''' <summary>
    ''' Tests a key against each requested service with minimal calls: a reservation get for the
    ''' current instant, a SendSales with no payload, and a host post with an empty array. Each
    ''' section appends a labelled 'OK', 'Erreur : ...' or 'Pas de retour !' to sError and disposes
    ''' its client in Finally. A section passes when its first result message equals 'Traitement
    ''' OK', ignoring case. An empty result array is reported but does not count as a failure.
    ''' </summary>
    Public Shared Function IsConnexionOK(bConso As Boolean, bReserv As Boolean, bPaiement As Boolean, key As String, ByRef sError As String) As Boolean
        Dim returnValue As Boolean
        Dim consosOK As Boolean = True
        Dim reservOK As Boolean = True
        Dim paiementOK As Boolean = True
        Dim hoteOK As Boolean = True

        Try
            System.Net.ServicePointManager.Expect100Continue = False

            If bReserv Then
                Dim clientReserv As New Reserv.ExternalTrade

                Try
                    sError &= "Import des RESERVATIONS : "
                    Dim resultRes() As Reserv.result = clientReserv.get(key, Now, True, Now, True, Nothing)

                    If resultRes.Length > 0 Then
                        If resultRes(0).message.ToLower = "Traitement OK".ToLower Then
                            sError &= "OK" & ControlChars.NewLine & ControlChars.NewLine
                        Else
                            sError &= "Erreur : " & resultRes(0).message & ControlChars.NewLine & ControlChars.NewLine
                            reservOK = False
                        End If
                    Else
                        sError &= "Pas de retour !" & ControlChars.NewLine & ControlChars.NewLine
                    End If
                Catch ex As Exception
                    sError &= "Erreur : " & ex.Message & ControlChars.NewLine & ControlChars.NewLine
                    reservOK = False
                Finally
                    clientReserv.Dispose()
                End Try
            End If

            If bConso Then
                Dim clientConso As New Conso.ServiceCateringSales

                Try
                    sError &= "Transfert des CONSOMMATIONS : "
                    Dim resultCon() As Conso.result = clientConso.SendSales(key, Nothing)

                    If resultCon.Length > 0 Then
                        If resultCon(0).message.ToLower = "Traitement OK".ToLower Then
                            sError &= "OK" & ControlChars.NewLine & ControlChars.NewLine
                        Else
                            sError &= "Erreur : " & resultCon(0).message & ControlChars.NewLine & ControlChars.NewLine
                            consosOK = False
                        End If
                    Else
                        sError &= "Pas de retour !" & ControlChars.NewLine & ControlChars.NewLine
                    End If
                Catch ex As Exception
                    sError &= "Erreur : " & ex.Message & ControlChars.NewLine & ControlChars.NewLine
                    consosOK = False
                Finally
                    clientConso.Dispose()
                End Try
            End If

            ' Hosts are tested when either payments or reservations are requested; paiementOK is
            ' not changed anywhere, so bPaiement only widens this condition.
            If bPaiement Or bReserv Then
                Dim clientHote As New Hote.ExternalTrade

                Try
                    Dim response() As Hote.result
                    Dim data As New Hote.postMessage

                    data.data = New Hote.level() {}
                    sError &= "Transfert des HOTES : "
                    response = clientHote.post(key, data)

                    If response.Length > 0 Then
                        If response(0).message.ToLower = "Traitement OK".ToLower Then
                            sError &= "OK" & ControlChars.NewLine & ControlChars.NewLine
                        Else
                            sError &= "Erreur : " & response(0).message & ControlChars.NewLine & ControlChars.NewLine
                            hoteOK = False
                        End If
                    Else
                        sError &= "Pas de retour !" & ControlChars.NewLine & ControlChars.NewLine
                    End If
                Catch ex As Exception
                    sError &= "Erreur : " & ex.Message & ControlChars.NewLine & ControlChars.NewLine
                    hoteOK = False
                Finally
                    clientHote.Dispose()
                End Try
            End If
            ' All four flags are already computed, so the result is False if any tested service
            ' failed.
            returnValue = consosOK And hoteOK And paiementOK And reservOK
        Catch ex As Exception
            sError &= ex.Message
            returnValue = False
        End Try

        Return returnValue
    End Function

    ''' <summary>
    ''' Builds
    ''' AppDir\Temp\Talsavo-Adoria\&lt;name&gt;_&lt;yyyy-MM-dd_HHmmss&gt;&lt;complement&gt;.xml. For
    ''' example, 'AdoriaHote' with complement '-{0}' gives 'AdoriaHote_&lt;stamp&gt;-{0}.xml', a
    ''' format string filled in later. Two calls with the same arguments in the same second return
    ''' the same path.
    ''' </summary>
    Private Shared Function GetPathXml(name As String, Optional complement As String = "") As String
        Dim fileName As String = AppDir

        fileName &= DIR_TEMP
        fileName &= "\" & name & "_" & Date.Now.ToString("yyyy-MM-dd_HHmmss")
        fileName &= complement
        fileName &= ".xml"

        Return fileName
    End Function

    ''' <summary>
    ''' Sends the host levels one per request, each wrapped in its own postMessage and saved as a
    ''' numbered XML file first. Every result whose status is not 1 adds its message. If none did,
    ''' the text is 'Traitement Ok' and UpdateDateDataEnvoye receives the whole batch.
    ''' </summary>
    Private Shared Function PostHotes(client As Hote.ExternalTrade, data As Hote.postMessage, etabId As Integer) As String
        Dim sError As String = ""
        Dim listRetour As Hote.result() = Nothing
        Dim subData As Hote.postMessage
        Dim percent As Decimal
        ' data.data must not be Nothing; the caller only checks data itself.
        Dim count As Integer = data.data.Length
        Dim iCpt As Integer = 0
        Dim fileSave As String = GetPathXml("AdoriaHote", "-{0}")

        For Each hote As Hote.level In data.data
            ' 100 / count is floating-point division. With 4 hosts the percentage steps through
            ' 25, 50, 75, 100; with 3 it steps by 33.33…
            percent += (100 / count)
            If Not fMain Is Nothing Then
                fMain.ProgressBar.Position = percent
            End If
            subData = New Hote.postMessage
            subData.data = New Hote.level() {hote}
            ' fileSave keeps the literal '{0}', so hosts 0, 1 and 2 go to '…-0.xml', '…-1.xml' and
            ' '…-2.xml' under one shared timestamp.
            SaveData(subData, String.Format(fileSave, iCpt))
            iCpt += 1
            listRetour = client.post(GetKey(etabId), subData)

            If Not listRetour Is Nothing AndAlso listRetour.Length > 0 Then
                For Each result As Hote.result In listRetour
                    If result.status <> 1 Then
                        sError &= result.message & ControlChars.NewLine
                    End If
                Next
            End If
        Next

        If sError = "" Then
            sError = "Traitement Ok"
            UpdateDateDataEnvoye(data)
        End If

        Return sError
    End Function

    ''' <summary>
    ''' Matches the proxy's asynchronous post-completed event. Both status branches write the first
    ''' result message to the console. If reading e.Result throws, the Catch writes e.Error's
    ''' message together with the exception's.
    ''' </summary>
    Private Shared Sub postCompleted(sender As Object, e As Hote.postCompletedEventArgs)
        Try
            If e.Result.Length > 0 Then
                If e.Result(0).status <> 1 Then
                    Console.WriteLine(e.Result(0).message)
                Else
                    Console.WriteLine(e.Result(0).message)
                End If
            End If
        Catch ex As Exception
            Console.WriteLine(e.Error.Message & " " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds an in-memory array holding one transaction. Its booking stage is dated now and has
    ''' two details, each with quantity 1, a recipient internalCode1, and extraInformation set to
    ''' tomorrow or the day after as text. The undo stage has an empty detail array.
    ''' </summary>
    Private Shared Function GetTESTDatas() As Reserv.transaction()
        Dim datas As New Reserv.getMessage
        Dim listTransaction As New List(Of Reserv.transaction)
        Dim listDetail As New List(Of Reserv.stageDetail)

        Dim stage As New Reserv.stage
        stage.[date] = Date.Now
        stage.dateSpecified = True

        Dim detailRes As New Reserv.stageDetail
        detailRes.internalCode = "3"
        detailRes.quantity = 1
        detailRes.quantitySpecified = True
        detailRes.extraInformation = Date.Now.AddDays(1).ToString
        Dim clientId As Reserv.level = New Reserv.level
        clientId.internalCode1 = "9152"
        detailRes.recipient = clientId

        listDetail.Add(detailRes)

        detailRes = New Reserv.stageDetail
        detailRes.internalCode = "3"
        detailRes.quantity = 1
        detailRes.quantitySpecified = True
        detailRes.extraInformation = Date.Now.AddDays(2).ToString
        clientId = New Reserv.level
        clientId.internalCode1 = "10099"
        detailRes.recipient = clientId

        listDetail.Add(detailRes)

        stage.detail = listDetail.ToArray

        Dim transaction As New Reserv.transaction
        transaction.booking = stage
        transaction.undo = New Reserv.stage
        transaction.undo.detail = {}

        listTransaction.Add(transaction)

        Return listTransaction.ToArray
    End Function

    ''' <summary>
    ''' Serializes any object to fileName with XmlSerializer, creating the directory if needed. If
    ''' the directory already holds 30 or more .xml files, they are first zipped into an
    ''' Archive_&lt;stamp&gt;.zip in the same folder and deleted. Each stage logs its own failure
    ''' with tag 1, 2 or 3 after the bracketed file name. The name is filled only when the directory
    ''' had to be created; otherwise the brackets are empty.
    ''' </summary>
    Private Shared Sub SaveData(data As Object, fileName As String)
        Dim pathDir As String = System.IO.Path.GetDirectoryName(fileName)
        Dim name As String = ""

        If Not System.IO.Directory.Exists(pathDir) Then
            Try
                name = System.IO.Path.GetFileNameWithoutExtension(fileName)
                System.IO.Directory.CreateDirectory(pathDir)
            Catch ex As Exception
                Call LogTalsavoAdoria("[" & name & "]" & "1" & ex.Message)
            End Try
        End If

        ' Outside any Try: if the directory could not be created, GetFiles throws to the caller.
        Dim listExist() As String = System.IO.Directory.GetFiles(pathDir, "*.xml")

        If listExist.Length >= 30 Then
            Try
                Dim zipFile As New VELRELIA.IO.ZIP
                Dim name1 As String = GetPathXml("Archive")
                ' GetPathXml always ends in '.xml', so Replace turns the archive name into a
                ' '.zip' path.
                name1 = name1.Replace(".xml", ".zip")
                zipFile.Zip(name1, New ArrayList(listExist))
                For Each file As String In listExist
                    ' Files are deleted only after Zip returns; a Zip exception leaves the XML
                    ' files in place.
                    System.IO.File.Delete(file)
                Next
            Catch ex As Exception
                Call LogTalsavoAdoria("[" & name & "]" & "2" & ex.Message)
            End Try
        End If

        Try
            If System.IO.Directory.Exists(pathDir) Then
                ' StreamWriter overwrites an existing file of the same name, such as one from a
                ' call in the same second.
                Dim xmlStream As New System.IO.StreamWriter(fileName)
                Dim x As New System.Xml.Serialization.XmlSerializer(data.GetType)
                x.Serialize(xmlStream, data)
                xmlStream.Close()
            End If
        Catch ex As Exception
            Call LogTalsavoAdoria("[" & name & "]" & "3" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Ajoute le message, daté, au journal LogTalsavoAdoria.txt du dossier de l'application.
    ''' </summary>
    Private Shared Sub LogTalsavoAdoria(ByVal sMessage As String)
        VELRELIA.IO.FileRW.AddToLogFile(AppDir & "\LogTalsavoAdoria.txt", sMessage)
    End Sub

End Class
