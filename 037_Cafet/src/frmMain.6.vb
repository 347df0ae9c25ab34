' Resets the cafeteria screen, starts and stops its two timers, closes the application when the
' machine's date falls inside a closed period, and loads a host's pre-order onto the ticket.
' GetPrecommandeHote looks up the pre-order for the host shown in Aff1 and returns -1 when there
' is none. ChargerPrecommande takes that id, reads the pre-order lines and adds them to
' ctrlTicket. It also adds the loyalty points to BorneCafet.PassageEnCours. RazEcran clears that
' shared state, so PassageEnCours must be assigned again before ChargerPrecommande runs, because
' that method dereferences it.
Imports VELRELIA.Forms
Imports VELRELIA.Envir.frmInfoHote
Imports VELRELIA.Ressources.LibRessources
Imports VELRELIA.Global
Imports VELRELIA.Conversion
Imports VELRELIA.Envir
Imports VELRELIA.Ressources
Imports VELRELIA.Passe
Imports VELRELIA.Message
Imports VELRELIA.Config
Imports VELRELIA.DriverPIC
Imports VELRELIA.DriverPIC.Message
Imports VELRELIA.TeamBoxClientWS.teamBoxSynchro
Imports VELRELIA.Envir.frmInfoHote.eSearchType
Imports VELRELIA.Envir.frmInfoHote.eSearchTypeBarCode
Imports VELRELIA.Envir.frmInfoHote.eSearchTypeBirthDay
Imports System.Threading
Imports VELRELIA.Environnement.Util
Imports VELRELIA.Web
Imports VELRELIA.ControlsLook.TS_PassageHote
Imports VELRELIA.ControlsLook.TS_GridTicket
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.ControlsLook
Imports VELRELIA.DataClass
Imports VELRELIA.ControlsLook.TS_ViewerHote
Imports LitJson
Imports VELRELIA.Audio
Imports VELRELIA.DataClass.WBP

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


#Region "Declaration des variables et evenements"

#End Region

#Region "Méthodes globales"

    ''' <summary>
    ''' Puts the screen back to its idle state after a sale or a cancel. It sets the pre-order id on
    ''' fListeRecherche to -1, the same "no pre-order" value that GetPrecommandeHote returns.
    ''' </summary>
    Public Sub RazEcran()
        If BorneCafet.Active Then
            Trans_SynchroDateTime()
        Else
            Trans_SetMessageBloque()
        End If
        Aff1.Clear()
        ' After this, ChargerPrecommande cannot run until a new passage is set, because its query
        ' and its totals both read PassageEnCours.
        BorneCafet.PassageEnCours = Nothing
        Me.LastPassage = Nothing
        AfficheTotal(0)
        Me.pnlPtFidelite.Visible = False
        ModeControl(False)
        cmdImprimer.Enabled = False
        ctrlTicket.Clear()
        Trans.DisplayClient(frmTransPIC.Afficheur.Init_Date)
        fListeRecherche.Precommande_Id = -1
    End Sub

    ''' <summary>
    ''' bListenCom is raised before any timer starts. When bCFTSansLecteur is true, tmrScrut never
    ''' starts, so the guard below stays true and every call reaches tmrRepas.Start again.
    ''' </summary>
    Public Sub TimerStart()
        bListenCom = True

        If Not tmrScrut.Enabled Then
            If Not CBool(Variables.ConfigEVROTEC.Value("bCFTSansLecteur")) Then tmrScrut.Start()
            tmrRepas.Start()
        End If
    End Sub

    ''' <summary>
    ''' Stops both timers but leaves bListenCom as it is.
    ''' </summary>
    Public Sub TimerStop()
        tmrScrut.Stop()
        tmrRepas.Stop()
    End Sub

    ''' <summary>
    ''' Closes the application when the last closure date is today or later. For example, if
    ''' dtLastBFM falls at any time today, it is greater than or equal to Date.Today at midnight, so
    ''' the closure applies.
    ''' </summary>
    Private Sub VerifBFM()
        If Not IsNothing(dtLastBFM) Then
            If dtLastBFM >= Date.Today Then
                ' Both timers stop first, so no tick runs while the modal message below is open.
                tmrRepas.Stop()
                tmrScrut.Stop()
                Try
                    ' A failure while logging the event is swallowed, so the warning and Quitter
                    ' still run.
                    Evenement.SetEvenSoft(Acte.eAppli_Closure_Manuelle, _
                        String.Format("Cafétéria ouverte dans une période clôturée {0} => {1}", _
                                      dtLastBFM.ToString("dd/MM/yy"), _
                                      Now.ToString("dd/MM/yy") _
                                      ))
                Catch ex As Exception
                End Try
                MessageBox.Show("La date de votre ordinateur est située dans une période clôturée." & vbNewLine & vbNewLine & _
                                "Cette manipulation étant non autorisée," & vbNewLine & _
                                "la Cafétéria va maintenant se fermer.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Quitter()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns the Precommande_Id of the first row returned, with no ordering given, or -1 when no
    ''' row matches. If the query fails, the error is shown and the untouched Integer, 0, is
    ''' returned. With bPasConsommee True it matches pre-orders not yet in TSC_Journalresto; with
    ''' False it matches those already journaled.
    ''' </summary>
    Function GetPrecommandeHote(Optional ByVal bPasConsommee As Boolean = True) As Integer

        Dim dsp As DataSet = New DataSet
        Dim StrSQL As String
        Dim Appli_Usage As Usage
        Dim Precommande_Id As Integer

        ' The meal period is taken from the current time, so the same host can get a different
        ' pre-order at another hour.
        Appli_Usage = Resto.GetRepas(Appli.eCafet, Now)

        StrSQL = "SELECT Precommande_Id"
        StrSQL += " FROM Rsv_Passage rsv"
        StrSQL += " INNER JOIN Cft_Precommande p ON p.Passage_Id = rsv.Passage_Id"
        StrSQL += " WHERE rsv.Passage_Usage = " & Appli_Usage
        StrSQL += " AND rsv.Passage_Reserv_Pour = " & Convert.ToSimpleDateBDD(Now)
        StrSQL += " AND rsv.Appli_Id = " & Appli.eCafet
        ' Aff1.HoteId must already hold the host being served.
        StrSQL += " AND rsv.Hote_Id = " & Aff1.HoteId
        StrSQL += " AND p.precommande_id "
        If bPasConsommee Then
            StrSQL += " NOT IN "
        Else
            StrSQL += " IN "
        End If
        StrSQL += "(SELECT Precommande_Id FROM  TSC_Journalresto jr WHERE Precommande_Id IS NOT NULL )"

        If Not Variables.BDD.ExecuteSelect(StrSQL, "Precommande", dsp) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If dsp.Tables(0).Rows.Count > 0 Then
                Precommande_Id = CInt(dsp.Tables(0).Rows(0).Item("Precommande_Id"))
            Else
                Precommande_Id = -1
            End If
        End If

        Return Precommande_Id
    End Function

    ''' <summary>
    ''' Builds the ticket from one pre-order. Each row is one pre-order line. A row with a
    ''' Formule_Id opens a formula group, and the following rows of that formula become its
    ''' zero-priced components. A row without a Formule_Id is added as a standalone article. Each
    ''' group is added as many times as its quantity. Loyalty points are summed along the way.
    ''' </summary>
    Public Sub ChargerPrecommande(ByVal precommande_Id As Integer)

        Dim dn As DataSet
        Dim Appli_Usage As Usage
        Dim fe As VELRELIA.ControlsLook.FormuleEventArgs
        Dim ae As VELRELIA.ControlsLook.ArticleEventArgs
        Dim StrSQL As String = ""
        Dim i, Nb_Pts_Fidelite, y As Integer
        Dim derniereFormule, totalQte As Integer
        Dim bPlateauSeulemt As Boolean
        Dim drV As DataRow
        Dim leArticle As VELRELIA.ControlsLook.ArticleEventArgs
        Dim asAjouter As New List(Of VELRELIA.ControlsLook.ArticleEventArgs)
        Dim lstFamille As New List(Of String)
        Dim bIsReservationsBorneSelfService As Boolean = False

        Appli_Usage = Resto.GetRepas(Appli.eCafet, Now)

        StrSQL = ""
        dn = New DataSet

        StrSQL = "SELECT DISTINCT precommandearticle_id, p.Precommande_Id, p.Precommande_Num, aFormule.Article_Id As Formule_Article_Id, aFormule.Article_Nb_Points As Formule_Article_Nb_Points, "
        StrSQL += " aFormule.Article_Nom As Formule_Article_Nom, aFormule.Article_Lib As Formule_Article_Lib, aFormule.Article_Prix_Revient As Formule_Article_Prix_Revient,"
        StrSQL += " f2.Famille_Id, f.Famille_Id As SousFamille_Id, pa.Article_Offert, a.Article_Stock, "
        StrSQL += " Passage_Reserv_Pour, pa.Formule_Id, f.Famille_Lib, f2.Famille_Lib As Famille_Parent, quantite,"

        ' A formula's own VAT rate takes precedence over the article's rate whenever the formula
        ' article has one.
        StrSQL += " CASE " +
                   "   WHEN aFormule.Tva_Id IS NOT NULL THEN tvaFormule.Tva_Taux " +
                   " ELSE tva.Tva_Taux " +
                   "END AS Tva_Taux,"

        StrSQL += " a.*, "

        StrSQL += " CASE "
        ' A family id of -1 marks a tray item. The two CASE columns below feed fe.Plateau and
        ' ae.Plateau.
        StrSQL += "  WHEN aFormule.Famille_Id = " & -1 & " THEN TRUE"
        StrSQL += "  ELSE FALSE"
        StrSQL += " END AS Formule_Plateau, "

        StrSQL += " CASE "
        StrSQL += "  WHEN a.Famille_Id = " & -1 & " THEN TRUE"
        StrSQL += "  ELSE FALSE"
        StrSQL += " END AS Article_Plateau"

        StrSQL += " FROM Rsv_Passage rsv"
        ' A reservation matches when its self-terminal bits share at least one bit with the
        ' passage's bits, or when the passage has no bits set.
        StrSQL += " INNER JOIN Rsv_Reserv ON Rsv_Reserv.reserv_borne_reserv = rsv.passage_borne_reserv AND Rsv_Reserv.Appli_Id = rsv.Appli_Id AND (Rsv_Reserv.reserv_borne_self & rsv.passage_borne_self > 0 OR rsv.Passage_Borne_Self = 0 OR rsv.Passage_Borne_Self IS Null)"
        StrSQL += " INNER JOIN Cft_Precommande p ON p.Passage_Id = rsv.Passage_Id"
        StrSQL += " INNER JOIN Cft_PrecommandeArticle pa ON pa.Precommande_Id = p.Precommande_Id"
        StrSQL += " INNER JOIN Cft_Article a ON a.Article_Id = pa.Article_Id"
        StrSQL += " LEFT JOIN Tsc_Tva tva ON tva.Tva_Id = a.Tva_Id"
        StrSQL += " INNER JOIN Cft_Famille f ON f.Famille_Id = a.Famille_Id"
        StrSQL += " LEFT JOIN Cft_Famille f2 ON f.Famille_Famille_Id = f2.Famille_Id"
        StrSQL += " LEFT  JOIN Cft_Formule formule ON formule.Formule_Id = pa.Formule_Id"
        StrSQL += " LEFT  JOIN Cft_Article aFormule ON aFormule.Article_Id = formule.Article_Id"
        StrSQL += " LEFT JOIN Tsc_Tva tvaFormule ON tvaFormule.Tva_Id = aFormule.Tva_Id"

        StrSQL += " WHERE p.Precommande_Id = " & precommande_Id
        ' PassageEnCours must not be Nothing here, or building the query fails.
        StrSQL &= " AND Rsv_Reserv.reserv_elecom = " & BorneCafet.PassageEnCours.Hote_EleCom
        ' The day of week is written as its number, Sunday 0 to Saturday 6.
        StrSQL += " AND Rsv_Reserv.Reserv_Jour_Reserv = " & Date.Now.DayOfWeek
        ' Each terminal owns one bit. For example, Numero 3 gives 2^2 = 4, so a passage matches
        ' when bit 4 is set or when it has no mask at all.
        StrSQL += " AND (rsv.Passage_Borne_Self & " & (2 ^ (BorneCafet.Numero - 1)) & " = " & (2 ^ (BorneCafet.Numero - 1)) & " OR rsv.Passage_Borne_Self = 0 OR rsv.Passage_Borne_Self IS Null)"
        ' A pre-order already written to TSC_Journalresto returns no rows, so it falls to the
        ' warning below.
        StrSQL += " AND p.Precommande_id NOT IN (SELECT Precommande_Id FROM  TSC_Journalresto WHERE Precommande_Id IS NOT NULL )"

        ' Ordering by line id keeps the lines of one formula next to each other, which the inner
        ' grouping loop relies on.
        StrSQL += " ORDER BY PrecommandeArticle_Id"

        If Not Variables.BDD.ExecuteSelect(StrSQL, "Precommande", dn) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        derniereFormule = -1
        asAjouter = New List(Of VELRELIA.ControlsLook.ArticleEventArgs)
        lstFamille = New List(Of String)
        Nb_Pts_Fidelite = 0
        i = 0
        y = 0
        bPlateauSeulemt = False
        bIsReservationsBorneSelfService = False
        If dn.Tables(0).Rows.Count > 0 Then
            DirectCast(BorneCafet.PassageEnCours, PassageCafet).Precommande_Id = CInt(dn.Tables(0).Rows(0).Item("Precommande_Id"))
            DirectCast(BorneCafet.PassageEnCours, PassageCafet).Precommande_Num = CInt(dn.Tables(0).Rows(0).Item("Precommande_Num"))
            lblTicket.Text = "Précommande N°" & DirectCast(BorneCafet.PassageEnCours, PassageCafet).Precommande_Num
            ' A non-empty configBorneMyMivetia entry switches on skipping the RESASELF lines.
            If Not configCafet Is Nothing AndAlso configCafet.Keys.Contains("configBorneMyMivetia") AndAlso configCafet("configBorneMyMivetia").ToString <> "" Then
                bIsReservationsBorneSelfService = True
            End If
            While i < dn.Tables(0).Rows.Count

                drV = dn.Tables(0).Rows(i)

                ' RESASELF rows are skipped only when configBorneMyMivetia is set and non-empty.
                If (bIsReservationsBorneSelfService AndAlso drV.Item("Article_Code") = "RESASELF") Then
                    i += 1
                Else
                    ' The quantity read on the formula's first row applies to the whole group.
                    totalQte = CInt(drV.Item("Quantite"))

                    If Not drV.Item("Article_Offert") Then Nb_Pts_Fidelite += Convert.SiDbNull(drV.Item("article_nb_points_fidelite"), Convert.RetourDbNull.eZero)

                    'SI ON A UNE FORMULE
                    If Not IsDBNull(drV.Item("Formule_Id")) Then

                        derniereFormule = CInt(drV.Item("Formule_Id"))

                        fe = New VELRELIA.ControlsLook.FormuleEventArgs
                        fe.Article_Id = CInt(drV.Item("Formule_Article_Id"))
                        fe.Formule_Id = CInt(drV.Item("Formule_Id"))
                        fe.Libelle = CStr(drV.Item("Formule_Article_Lib"))
                        fe.Nom = CStr(drV.Item("Formule_Article_Nom"))
                        fe.Tva_Taux = Convert.SiDbNull(drV.Item("Tva_taux"), Convert.RetourDbNull.eZero)
                        fe.Plateau = CBool(drV.Item("Formule_Plateau"))

                        ' On a flat-rate day, only the first tray item met in the pre-order
                        ' becomes free. For example, with two tray formulas, the first gets 0
                        ' amount and 0 points and the second is priced normally.
                        If fe.Plateau AndAlso BorneCafet.PassageEnCours.IsJourForfait AndAlso Not bPlateauSeulemt Then
                            fe.Article_Mnt = 0
                            fe.Nb_Points = 0
                            bPlateauSeulemt = True
                        Else
                            fe.Nb_Points = CInt(drV.Item("Formule_Article_Nb_Points"))
                            ' The amount is the point count times the ticket's point value. For
                            ' example, 4 points at a value of 0.25 gives 1.
                            fe.Article_Mnt = ctrlTicket.PointValue * drV.Item("Formule_Article_Nb_Points")
                        End If

                        fe.Prix_Revient = Convert.SiDbNull(drV.Item("Formule_Article_Prix_Revient"), Convert.RetourDbNull.eZero)

                        asAjouter.Clear()
                        lstFamille.Clear()
                        ' The group ends at a row with another or a null Formule_Id, or at a
                        ' parent family already taken in this group. For example, two identical
                        ' formulas stored as Starter, Main, Starter, Main give two groups: the
                        ' third row stops the first group because Starter is already listed, and
                        ' the outer loop restarts there.
                        While i < dn.Tables(0).Rows.Count AndAlso Not IsDBNull(dn.Tables(0).Rows(i).Item("Formule_Id")) _
                                        AndAlso derniereFormule = dn.Tables(0).Rows(i).Item("Formule_Id") _
                                        AndAlso Not lstFamille.Contains(CStr(dn.Tables(0).Rows(i).Item("Famille_Parent"))) _
                                        AndAlso dn.Tables(0).Rows(i).Item("Precommande_Id") = precommande_Id
                            drV = dn.Tables(0).Rows(i)
                            leArticle = New VELRELIA.ControlsLook.ArticleEventArgs
                            leArticle = New VELRELIA.ControlsLook.ArticleEventArgs
                            leArticle.Article_Id = CInt(drV.Item("Article_Id"))
                            ' Components carry no price, points, cost or VAT of their own. The
                            ' formula row above holds all of them.
                            leArticle.Article_Mnt = 0
                            leArticle.Detache = CBool(drV.Item("Article_Detache"))
                            leArticle.Formule_Id = CInt(drV.Item("Formule_Id"))
                            leArticle.Libelle = CStr(drV.Item("Article_Lib"))
                            leArticle.Nb_Points = 0
                            leArticle.Nom = CStr(drV.Item("Article_Nom"))
                            leArticle.Plateau = drV.Item("Famille_Id") = -1
                            leArticle.Prix_Revient = 0
                            leArticle.Tva_Taux = 0
                            leArticle.Famille_Id = CInt(drV.Item("Famille_Id"))
                            leArticle.SousFamille_Id = CInt(drV.Item("SousFamille_Id"))
                            leArticle.ArticleOffert = CBool(drV.Item("Article_Offert"))
                            lstFamille.Add(CStr(drV.Item("Famille_Parent")))
                            asAjouter.Add(leArticle)
                            If Not drV.Item("Article_Offert") Then Nb_Pts_Fidelite += Convert.SiDbNull(drV.Item("article_nb_points_fidelite"), Convert.RetourDbNull.eZero)

                            i += 1
                        End While
                        ' The formula is followed by its components, repeated quantity times. A
                        ' quantity of 0 adds nothing.
                        For y = 0 To totalQte - 1
                            ctrlTicket.AddArticle(fe, BorneCafet.PassageEnCours.IsJourForfait)
                            For Each leArticle In asAjouter
                                ctrlTicket.AddArticle(leArticle, BorneCafet.PassageEnCours.IsJourForfait)
                            Next
                        Next
                        ' Closes the formula on the ticket before any next line is added.
                        ctrlTicket.ValideFormule()
                    Else
                        ' A standalone article ends any formula grouping, so the next formula
                        ' starts with an empty family list.
                        derniereFormule = -1
                        lstFamille.Clear()
                        fe = Nothing
                        ae = New VELRELIA.ControlsLook.ArticleEventArgs
                        ae.Article_Id = CInt(drV.Item("Article_Id"))
                        ' The amount is computed from the points before the tray rule below can
                        ' zero those points.
                        ae.Article_Mnt = ctrlTicket.PointValue * drV.Item("Article_Nb_Points")
                        ae.Detache = CBool(drV.Item("Article_Detache"))
                        ae.Formule_Id = -1
                        ae.Libelle = CStr(drV.Item("Article_Lib"))
                        ae.Plateau = CBool(drV.Item("Article_Plateau"))
                        If ae.Plateau AndAlso BorneCafet.PassageEnCours.IsJourForfait AndAlso Not bPlateauSeulemt Then
                            ae.Nb_Points = 0
                            bPlateauSeulemt = True
                        Else
                            ae.Nb_Points = CInt(drV.Item("Article_Nb_Points"))
                        End If
                        ae.Nom = CStr(drV.Item("Article_Nom"))
                        ae.Prix_Revient = CInt(drV.Item("Article_Prix_Revient"))
                        ae.Tva_Taux = Convert.SiDbNull(drV.Item("Tva_Taux"), Convert.RetourDbNull.eZero)
                        ' When Famille_Id comes back null, the article's own family,
                        ' SousFamille_Id, is used instead.
                        ae.Famille_Id = Convert.SiDbNull(drV.Item("Famille_Id"), CInt(drV.Item("SousFamille_Id")))
                        ae.SousFamille_Id = CInt(drV.Item("SousFamille_Id"))
                        ae.ArticleOffert = CBool(drV.Item("Article_Offert"))

                        ' The row index is advanced before the quantity loop because this branch
                        ' reads only a single row.
                        i += 1
                        For y = 0 To totalQte - 1
                            ctrlTicket.AddArticle(ae, BorneCafet.PassageEnCours.IsJourForfait)
                        Next

                    End If

                End If
            End While

        Else
            MessageBox.Show("Attention, cette précommande ne peut être délivrée ici." _
                            , "ERREUR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        ' The loyalty panel follows the passage setting. The points are added to the passage's
        ' running total, so loading the same pre-order twice adds them twice.
        Me.pnlPtFidelite.Visible = DirectCast(BorneCafet.PassageEnCours, PassageCafet).IsUsePointsFidelite
        If Me.pnlPtFidelite.Visible Then
            Me.lblPtFidelite.Text = Nb_Pts_Fidelite
            Me.Aff1.PointsFidelite = DirectCast(BorneCafet.PassageEnCours, PassageCafet).SoldeFidelite
            DirectCast(BorneCafet.PassageEnCours, PassageCafet).PointsFidelite += Nb_Pts_Fidelite
        End If

        ' The last formula is validated again, and the displayed total is then taken from the
        ' ticket itself rather than from the rows.
        ctrlTicket.ValideFormule()
        AfficheTotal(ctrlTicket.TotalArgent)

    End Sub

#End Region

End Class
