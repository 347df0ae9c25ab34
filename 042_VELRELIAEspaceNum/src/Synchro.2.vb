Partial Public Class Synchro

    ''' <summary>
    ''' Déroulement de la synchronisation, dans l'ordre des étapes de la fenêtre d'avancement :
    ''' connexion et droits, créations de comptes, paiements, données hôtes, réservations,
    ''' historiques hôtes envoyés au site, hôtes supprimés ; puis le rapport final. Lancé dans le
    ''' thread de la fenêtre (obj est la fenêtre) ou directement sans affichage (obj Nothing).
    ''' </summary>
    Private Sub StartSynchroThread(ByVal obj As Object)

        Dim Login As String = cfgEtab.LoginService
        Dim Pwd As String = cfgEtab.PwdService
        Dim lstHotes() As ServiceClient.ArrayOfKeyValueOfintHOTE_DATEMAJEtgblx3IKeyValueOfintHOTE_DATEMAJEtgblx3I

        ErreurSynchro = False
        RapportFinal = New Rapport
        If Log.ShowMessageSynchroOnLine Then AddHandler Me.Progress, AddressOf fAvancement.Progress

        Try
            ' Connexion au site et vérification des droits
            If cfgEtab.DataEtab Is Nothing OrElse String.IsNullOrEmpty(Login) OrElse String.IsNullOrEmpty(Pwd) Then
                Throw New Exception(GetMessage(TypeMessage.EtabNonValide) & IIf(String.IsNullOrEmpty(cfgEtab.ErrorMsg), "", vbCrLf & cfgEtab.ErrorMsg))
            End If
            If Not IsConnexionOK(Login, Pwd) Then Throw New Exception(_Message)
            If Not IsSynchroAutorisee(Login, Pwd) Then Throw New Exception(GetMessage(TypeMessage.SynchroNonAutorise))
            cfgHote = New ConfigHote(_Etab_Id, _Hote_Id)
            EtapeSuivante()

            ' Créations de comptes demandées sur le site
            Dim lstCreations() As ServiceClient.CREATIONCOMPTE = client.ObtenirCreationsCompte(Login, Pwd)
            EtapeSuivante()
            If lstCreations IsNot Nothing Then TraiterCreationCompte(lstCreations)
            EtapeSuivante()

            ' Paiements réalisés sur le site
            If cfgEtab.ConfigWebPaiementEnabled Then
                Dim lstPaiements() As ServiceClient.PAIEMENT = client.ObtenirPaiements(Login, Pwd)
                EtapeSuivante()
                If lstPaiements IsNot Nothing Then MettreAJourDateIntegrationPaiements(lstPaiements)
                EtapeSuivante()
            End If

            ' Données hôtes connues du site (l'étape de construction des historiques est validée
            ' par MettreAJourDateDernieresMiseAJour)
            If _Hote_Id > 0 Then
                lstHotes = client.ObtenirDatesDernMiseAJour2(Login, Pwd, _Hote_Id, True)
            Else
                lstHotes = client.ObtenirDatesDernMiseAJour(Login, Pwd)
            End If
            If lstHotes Is Nothing Then lstHotes = New ServiceClient.ArrayOfKeyValueOfintHOTE_DATEMAJEtgblx3IKeyValueOfintHOTE_DATEMAJEtgblx3I() {}
            EtapeSuivante()

            ' Réservations : celles du site sont intégrées, puis les semaines sont renvoyées
            If cfgEtab.ConfigWebReservationEnabled Then
                Dim lstReservations() As ServiceClient.HOTE_RESERVATION_SEMAINE = client.ObtenirReservations(Login, Pwd)
                If lstReservations Is Nothing Then lstReservations = New ServiceClient.HOTE_RESERVATION_SEMAINE() {}
                EtapeSuivante()
                MettreAJourReservation(lstReservations)
                EtapeSuivante()
                EtapeSuivante()
                Dim result As ServiceClient.RESULTAT = client.MettreAJourNombreReservationsProchainDejeuner(Login, Pwd, New ReservUtils().GetNbReservProchainRepas(), True)
                If Not result.Resultat Then
                    Log.LogSynchroOnLine(GetResult(result), True, MessageBoxIcon.Stop)
                    ErreurSynchro = True
                End If
                EtapeSuivante()
            End If

            ' Historiques hôtes envoyés au site, hôtes inconnus désactivés
            MettreAJourDateDernieresMiseAJour(lstHotes)
            MettreAJourHotes(lstHotes)
            EtapeSuivante()

            ' Hôtes supprimés localement
            SupprHote(client.ObtenirDatesDernieresMiseAJour(Login, Pwd))
            EtapeSuivante()

            cfgEtab.UpdateSynchro(Not ErreurSynchro)
            Log.LogSynchroOnLine("End synchro.", False, MessageBoxIcon.Stop)
            AfficheRapportFinal()

        Catch ex As Exception
            ErreurSynchro = True
            _Message = ex.Message
            Log.LogSynchroOnLine("(Synchro) " & ex.Message, False, MessageBoxIcon.Stop)
            If cfgEtab.DataEtab IsNot Nothing Then cfgEtab.UpdateSynchro(False)
            If Log.ShowMessageSynchroOnLine Then
                fAvancement.ValiderEtape(False, False)
                fAvancement.AfficherMessageFin(ex.Message)
            End If
        Finally
            If Log.ShowMessageSynchroOnLine Then RemoveHandler Me.Progress, AddressOf fAvancement.Progress
        End Try

    End Sub

    Private Sub EtapeSuivante()
        If Log.ShowMessageSynchroOnLine Then fAvancement.ValiderEtape(True, True)
    End Sub

End Class
