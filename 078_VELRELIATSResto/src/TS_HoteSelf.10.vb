Imports VELRELIA.Global

Partial Public Class TS_HoteSelf
    Inherits System.Windows.Forms.UserControl

    ' ********** Contrôles **********

    ' ********** Propriétés **********

#Region " Propriétés - Etab_Id "

#End Region

#Region " Propriétés - Hote_Id "

#End Region

    ' ********** Variables propres au module **********

#Region " Variables propres au module "

    ' Variable contenant les messages

    ' Variables liées à la sauvegarde propre aux aides de Self

#End Region

#Region " IsRecalculRetroactifPossible, GetDateRecalculRetroactifPossible "

    ' Vérifie si c'est possible de re-calculer rétroactivement les débits du self (retourne un False si présence d'une ou plusieurs aides avec des données en montant MINIMAL sur une période)
    ' Si c'est possible, renvoie les dates minimum et maximum proposable
    Private Function IsRecalculRetroactifPossible(ByVal bAide As Boolean, ByRef dateDebut As Date, ByRef dateFin As Date, ByRef dateMin As Date) As Boolean

        Dim ds As DataSet
        Dim strSel As String
        Dim dr As DataRow
        Dim dateFinTmp As Date

        ' dateDebut starts at today and only moves earlier. dateFin and dateMin start at Nothing,
        ' meaning not set yet.
        dateDebut = Now.Date
        dateFin = CDate(Nothing)
        dateMin = CDate(Nothing)

        ds = New DataSet

        ' On traite les informations en fonction de si on a raffraichi le grid ou non
        If bAide Then
            ' Cas 1 : l'utilisateur a raffraichi son grid
            grdHoteAide.UpdateData()
            ' UpdateData pushes pending cell edits into the data source before it is read. The
            ' loop then works on a copy of the table.
            ds.Tables.Add(CType(grdHoteAide.DataSource, DataTable).Copy())
        Else
            ' Cas 2 : le recalcul est déclenché avant le raffraichissement du grid
            strSel = "  SELECT True::boolean AS Select_Aide, * "
            strSel = strSel & " FROM AID_HoteAide "
            strSel = strSel & " WHERE Hote_Id = " & _Hote_Id

            ' Every row is marked Select_Aide True here, so all of the guest's aids are checked
            ' when the grid is not used.
            If Not Variables.BDD.ExecuteSelect(strSel, "HoteAide", ds) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        End If

        ' on parcourt les données dans l'ordre et vérifie si il y a ou pas une aide avec MINIMAL ou MAXIMUM, et si elle est active
        For Each dr In ds.Tables(0).Rows()
            ' Only selected aids can block. Any numeric threshold or maximum amount returns False
            ' before any date is computed, so the out dates keep their starting values.
            If CBool(dr("Select_Aide")) Then
                ' if clause to forbit the action
                If Not IsDBNull(dr("HoteAide_Nb_Repas_Seuil")) Then
                    If IsNumeric(dr("HoteAide_Nb_Repas_Seuil")) Then
                        Return False
                    End If
                End If
                If Not IsDBNull(dr("HoteAide_Montant_Max")) Then
                    If IsNumeric(dr("HoteAide_Montant_Max")) Then
                        Return False
                    End If
                End If
            End If
            ' Dates are gathered only when bAide is True. Otherwise the range ends up as today, or
            ' from dateMin if that is later.
            If (bAide) Then
                If Not IsDBNull(dr("HoteAide_Date_Debut")) AndAlso Not dr("HoteAide_Date_Debut") Is Nothing Then
                    If dateDebut > dr("HoteAide_Date_Debut") Then
                        dateDebut = CDate(dr("HoteAide_Date_Debut"))
                    End If
                End If
                ' An aid with no end date counts as open until today.
                dateFinTmp = Now.Date
                If Not IsDBNull(dr("HoteAide_Date_Fin")) AndAlso Not dr("HoteAide_Date_Fin") Is Nothing Then
                    dateFinTmp = CDate(dr("HoteAide_Date_Fin"))
                End If
                ' Comparing a Date to Nothing tests for the default date, which here means no end
                ' date has been taken yet.
                If dateFin = Nothing Then
                    'first iteration management
                    dateFin = dateFinTmp
                ElseIf dateFin < dateFinTmp Then
                    dateFin = dateFinTmp
                End If
            End If
        Next

        ' si bAide est passé a VRAI alors c'est qu'on est pas dans le cas où il faut un recalcul tout de suite sans envoi de date,
        '  on élargit la plage de date aux dates des aides de l'hôte
        If bAide Then
            ' On cherche les dates de l'hôte.
            ds = New DataSet

            strSel = "  SELECT MIN(HoteAide_Date_Debut) AS MinDebut, "
            ' COALESCE treats an open aid as ending today, as the loop does. MIN and MAX cover all
            ' the guest's aids, selected or not, so the range can only widen.
            strSel = strSel & "        MAX(COALESCE(HoteAide_Date_Fin, " & Conversion.Convert.ToDateBDD(Now.Date) & ")) AS MaxFin "
            strSel = strSel & " FROM AID_HoteAide "
            strSel = strSel & " WHERE Hote_Id = " & _Hote_Id

            If Not Variables.BDD.ExecuteSelect(strSel, "HoteAide", ds) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            ' An aggregate query returns one row even when the guest has no aid, with NULL values,
            ' hence the IsDBNull checks.
            If ds.Tables("HoteAide").Rows.Count > 0 Then

                If Not IsDBNull(ds.Tables("HoteAide").Rows(0).Item("MinDebut")) Then
                    If dateDebut > ds.Tables("HoteAide").Rows(0).Item("MinDebut") Then
                        dateDebut = CType(ds.Tables("HoteAide").Rows(0).Item("MinDebut"), Date)
                    End If
                End If

                If Not IsDBNull(ds.Tables("HoteAide").Rows(0).Item("MaxFin")) Then
                    If dateFin = Nothing OrElse dateFin < ds.Tables("HoteAide").Rows(0).Item("MaxFin") Then
                        dateFin = CType(ds.Tables("HoteAide").Rows(0).Item("MaxFin"), Date)
                    End If
                End If

            End If

        End If

        ' determine si il y a une date minimum imposée
        dateMin = Data.GetLastDateBFM(_Etab_Id)
        ' The earliest allowed date is the day after the last BFM date. For example, a last BFM on
        ' day D gives D + 1.
        If dateMin <> Nothing Then
            dateMin = dateMin.AddDays(1)
        End If
        ' vérif que le debut n'est pas antérieur au minimum imposé
        If dateMin <> Nothing Then
            If dateDebut < dateMin Then
                dateDebut = dateMin
            End If
        End If

        ' vérif que la date de fin n'est pas égale a "NOTHING" et vérif qu'elle n'est pas antérieure au début
        If dateFin = Nothing Then
            dateFin = Now.Date
        End If
        ' If clamping pushed the start past the end, the range is narrowed to the single start
        ' day.
        If dateFin < dateDebut Then
            dateFin = dateDebut
        End If

        ' on a réussi a "Calculer" les variables !
        Return True

    End Function

#End Region

#Region " Sauvegarde des variables propre au module "

    Private Sub MemoValueControl()

        Dim RowCour As Infragistics.Win.UltraWinGrid.UltraGridRow

        ' On purge la hashtable
        htOldValue.Clear()
        ' Liste des droits du self
        For Each RowCour In grdSelfDroitResto.Rows
            ' Keys are "id" followed by DroitResto_Id. Hashtable.Add throws on a duplicate key,
            ' which is why the table is cleared first.
            htOldValue.Add("id" & RowCour.Cells("DroitResto_Id").Value, RowCour.Cells("Selection").Value)
        Next

        ' Tarif choisi
        htOldValue.Add("cboSelfTarif", cboSelfTarif.Text.Trim())

        ' Forfait de module choisi 
        htOldValue.Add("HoteProfilForfaitModule", Me.HoteProfilForfaitModule())

    End Sub

#End Region

    Public Delegate Sub ConfigSelfChangedEventHandler()
    Public Delegate Sub ConfigAideChangedEventHandler()

#Region " Evènement ModeSaisieChanged "

    Public Delegate Sub ModeSaisieChangedEventHandler(ByVal Saisie As Boolean)

#End Region

    ' ********** Méthodes publiques **********

#Region " ChargeSelf "

    Public Sub ChargeSelf()

        ' Tag True marks the tab as loaded. ResetTab sets every tag back to False.
        tabSelf.SelectedTab.Tag = True
        Select Case tabSelf.SelectedTab.Key
            Case "Historique"
                ChargeTabPageHistorique()
            Case "Annuel"
                ChargeTabPageAnnuel()
            Case "Configuration"
                ChargeTabPageConfiguration()
            Case "Aides"
                ChargeTabPageAides()
        End Select

        ValideControlSelf(False)

    End Sub

#End Region

#Region "ResetTab"

    Public Sub ResetTab()
        Dim twtabCour As Infragistics.Win.UltraWinTabControl.UltraTab

        For Each twtabCour In tabSelf.Tabs()
            twtabCour.Tag = False
        Next
    End Sub

#End Region

#Region "AfficheProfil"

    Public Sub AfficheProfil()

        AfficheProfil(False)

    End Sub

    ''' <summary>
    ''' The Configuration tab is selected first so that the modify mode applies to the tariff
    ''' controls.
    ''' </summary>
    Public Sub AfficheProfil(ByVal EnterModifMode As Boolean)

        ' on se positionne sur le bon onglet
        tabSelf.SelectedTab = tabSelf.Tabs("Configuration")

        If (EnterModifMode) Then
            ' on active le message d'erreur par defaut sur TARIF SELF
            ErrorProvider.SetError(cboSelfTarif, rmMessage.GetString("TS_HoteSelf.erreur_tarifvide"))

            ' on rend visible le bouton de tarif self
            grpTarif.Visible = True

            ' on passe en mode MODIFICATION
            BoutonsSelfConfiguration.PerformModifierClick()
        End If

    End Sub

#End Region

#Region " HasTarif "

    Public Function HasTarif(ByVal HoteId As Integer) As Boolean

        Dim ds As New DataSet
        Dim strSel As String
        Dim bResultat As Boolean

        ' Curseur d'attente
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attendre)

        ' Sélection du tarif de l'hôte
        strSel = "SELECT TSC_HoteTarif.Tarif_Id "
        strSel &= "FROM TSC_HoteTarif "
        strSel &= vbTab & "INNER JOIN TSC_Tarif ON TSC_HoteTarif.Tarif_Id = TSC_Tarif.Tarif_Id "
        strSel &= "WHERE Hote_Id = " & HoteId & " "
        ' Only tariffs of the Self application count. The join also drops tariff links whose
        ' tariff row no longer exists.
        strSel &= vbTab & "AND Appli_Id = " & CInt(Appli.Self) & " "

        If Not Variables.BDD.ExecuteSelect(strSel, "HoteTarif", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            ' Il existe un tarif
            If ds.Tables("HoteTarif").Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If

        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)

        ' Reached only when the query fails. bResultat keeps its default False.
        Return bResultat

    End Function

#End Region

    Public Function ProposerRecalculerPassageModeTarif(Optional ByVal bForcerRecalculSilencieuxSurTrimestre As Boolean = False, _
                Optional ByVal bNePasObligerSaisiePeriode As Boolean = False) As Boolean

        Dim bRecalculEffectue As Boolean = False

        ' 1) on cherche la date minimum de re-calcul point de contrôle des bfm
        ' 2) si on a un pbm au niveau de cette vérification la refuser
        Dim dateDebutPropose As Date
        Dim dateFinPropose As Date
        Dim dateMin As Date
        ' False makes the check read all the guest's aids from the database. The proposed dates
        ' are then today, bounded by the BFM limit.
        If Not IsRecalculRetroactifPossible(False, dateDebutPropose, dateFinPropose, dateMin) Then
            MessageBox.Show("Vous avez dans votre sélection des personnes qui ont une aide soumise à montant maximum sur une période ou à seuil minimal sur une période." & vbCrLf & _
                            "Cet outil ne permet pas d'appliquer ce genre de modifications rétroactivement.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            MessageBox.Show("Si vous voulez appliquer ces changements de manière rétroactive, il vous faudra désactiver ces aides sur cet hôte pour supprimer à la main les attributions de ces aides sur les passages concernés et enfin supprimer et refaire les passages en débit manuel.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If


        ' Par défaut on recalcule les aides rétroactivement
        Dim recalculAidesRepas As Boolean = True

        ' on doit prendre une date ou utiliser la date du trimestre
        Dim dResultat As RestoCalcul.ResultatRecalcul

        ' passage de dates en forcé depuis le programme. Cas de l'utilisateur s'apprêtant à modifier le calcul de l'aide

        If Not bForcerRecalculSilencieuxSurTrimestre Then

            ' Proposition de re-calculer sur toute la durée (PAR DEFAUT) ou choisir une période à re-calculer 

            Dim strMsg As String = "Vous avez modifié des informations utiles aux passages Self de cet hôte." & vbCrLf & vbCrLf

            ' Vérification si un seul emplacement est concerné
            Dim OneEmplacementConcerne As Boolean = False
            ' When the quarterly tariff specificity is used and the caller does not waive it, the
            ' user must pick a period. The dialog then gets no default dates.
            If Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.GestionTrimestrielleTarif) AndAlso Not bNePasObligerSaisiePeriode Then
                OneEmplacementConcerne = True
            End If

            ' Si oui alors on affiche un seul message pour dire que l'on recalcul sur un trimestre
            ' Si non alors on propose que le recalcul soit fait rétroactivement ou que l'utilisateur choisisse une date
            If OneEmplacementConcerne Then
                ' Message précisant sur la date de début qu'il va falloir choisir

                MessageBox.Show(strMsg & "Veuillez indiquer sur quelle période vous voulez appliquer ce changement de façon rétroactive.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' Message de proposition de date ou réactualisation
                If MessageBox.Show(strMsg & "Voulez-vous appliquer ce changement de façon rétroactive sur une période donnée ?", _
                        Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                    Return False
                End If
            End If

            ' Choix de la période à re-calculer 
            Dim frmSelpériode As New Forms.frmPeriodeSelect(OneEmplacementConcerne)

            frmSelpériode.Message = "Appliquer les changements sur les passages Self de la période :"
            If Not OneEmplacementConcerne Then
                frmSelpériode.DateDebut = dateDebutPropose
                frmSelpériode.DateFin = dateFinPropose
            End If
            If Not dateMin = Nothing Then
                frmSelpériode.DateMin = dateMin
            End If
            If frmSelpériode.ShowDialog() <> DialogResult.OK Then
                Return False
            End If

            ' on sauvegarde les dates qui sont retournées !
            dateDebutPropose = frmSelpériode.DateDebut
            dateFinPropose = frmSelpériode.DateFin

            ' Answering No still recalculates prices and quality splits, but recalculAidesRepas is
            ' passed as False to the aid recalculation.
            If Variables.ListAppli(2).IsActivate AndAlso _
                    Collectivite.IsEtabConcerne(Me.Etab_Id, CollectiviteSpecificite.GestionTrimestrielleTarif) Then
                ' Gestion particulière TSRESERV, version IDF
                If MessageBox.Show(rmMessageTSReserv.GetString("frmDebitReservNonConso.MsgBoxValraZoRefuseAider"), Application.ProductName, _
                        MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then
                    ' On précise qu'on ne doit pas recalculer les aides
                    recalculAidesRepas = False
                End If
            End If
        Else
            ' ********* bForcerRecalculSilencieuxSurTrimestre à VRAI
            ' on re-calcule toute la période de l'aide, complète, attention aux limites de date BFM (dateMin)

            ' Récupération des bornes de gestion de cette période
            dateDebutPropose = CDate(Nothing)

            ' Par défaut on re-calcule la période allant de l'ouverture de l'aide à la date de saisie
            dateFinPropose = CDate(Nothing)
            ' Silent mode takes the aid period around now. If either bound is unset, nothing is
            ' recalculated. The start is clamped to dateMin, and a period ending before dateMin is
            ' refused.
            Bareme.GetDatesDebutFinAide(Now, dateDebutPropose, dateFinPropose)

            ' Vérification que les dates retournées sont cohérentes
            If dateDebutPropose = Nothing OrElse dateFinPropose = Nothing Then
                Return False
            End If

            ' Vérification que l'on respecte la date limite si elle existe...
            If Not dateMin = Nothing Then
                If dateDebutPropose < dateMin Then
                    dateDebutPropose = dateMin
                End If
                If dateFinPropose < dateMin Then
                    Return False
                End If
            End If
        End If

        ' This flag is set True only once the transaction is open, and cleared only after a
        ' successful commit. Any failed step in between leaves it True, so the block below rolls
        ' back and closes the connection.
        Dim bRollbackRequis As Boolean = False

        ' If Open or BeginTransaction fails, the flag stays False and no rollback is attempted.
        ' The failure report is still shown below.
        If Not Variables.BDD.Open() Then

            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        ElseIf Not Variables.BDD.BeginTransaction(False) Then

            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Else

            ' modif du 28/07/2009 pour mise en transaction du recalcul
            bRollbackRequis = True

            ' The three recalculations run in this order inside one transaction. Each runs only if
            ' the previous one returned bResultat True, so a failure skips the later steps and the
            ' whole set is rolled back below.
            dResultat = RestoCalcul.RecalculerPassageModeTarif(_Etab_Id, Appli.Self, Usage.Hote, _
                        dateDebutPropose, dateFinPropose, _Hote_Id, Nothing, 0, 40)

            If dResultat.bResultat Then

                dResultat = RestoCalcul.RecalculerAidesAuxRepas(Etab_Id, Appli.Self, Usage.Hote, dateDebutPropose, _
                            dateFinPropose, _Hote_Id, Nothing, recalculAidesRepas, 40, 60)

                If dResultat.bResultat Then

                    dResultat = RestoCalcul.RecalculerPassageDivisionQualiteTranche(Etab_Id, Appli.Self, Usage.Hote, _
                                dateDebutPropose, dateFinPropose, _Hote_Id, Nothing, 60, 100)

                    If dResultat.bResultat Then

                        If Not Variables.BDD.CommitTransaction(False) Then

                            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

                        Else

                            ' modif du 28/07/2009 pour mise en transaction du recalcul
                            bRollbackRequis = False

                            ' Close runs only after a commit. If it fails, the data is already
                            ' committed, but bRecalculEffectue stays False and the failure report
                            ' is shown.
                            If Not Variables.BDD.Close() Then

                                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

                            Else

                                bRecalculEffectue = True

                            End If

                        End If
                    End If
                End If

            End If
        End If

        ' gestion du rollback en cas d'erreur pendant l'execution du recalcul
        If bRollbackRequis = True Then

            ' A failed rollback or close returns False at once, so the failure report below is not
            ' shown.
            If Not Variables.BDD.RollbackTransaction(False) Then

                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

                Return False

            End If

            If Not Variables.BDD.Close() Then

                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

                Return False

            End If

        End If

        ' Reached whenever the recalculation was not completed. Earlier returns, such as a refused
        ' check, a user cancel or incoherent dates, skip this report.
        If Not bRecalculEffectue Then

            ' Erreur au moment de la mise à jour des valeurs (choix de l'utilisateur)
            Dim frmRapport As New Forms.frmRapport
            frmRapport.Succes = False
            frmRapport.AfficheRapport(Variables.Rapport)
        End If

        Return bRecalculEffectue

    End Function

End Class
