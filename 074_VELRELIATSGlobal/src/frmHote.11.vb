' Part of the host form that creates the per-module tab controls for late arrivals, access,
' photocopies, keys, leases, items for sale and surveys on first use, copies the current host's
' values from the form into them and asks each one to load its data. ValideControlHote switches
' the whole form between browsing and edit mode: it hides tabs of modules that are not activated,
' locks the other tabs and passes the edit state to the selected tab's control, creating that
' control first if needed. MajTarifs saves the tariffs held for the host, or, when none are held,
' makes sure the host has a Cafet tariff row in the database. ResetTab clears the Tag flags of the
' three tab controls and resets the child controls that already exist.
Imports VELRELIA.Config
Imports VELRELIA.Forms
Imports VELRELIA.Global
Imports VELRELIA.Passe
Imports VELRELIA.TSAcces
Imports VELRELIA.TSArticleAVendre
Imports VELRELIA.TSBail
Imports VELRELIA.TSClef
Imports VELRELIA.TSCompta
Imports VELRELIA.TSPhotocop
Imports VELRELIA.TSReserv
Imports VELRELIA.TSResto
Imports VELRELIA.TSRetard
Imports VELRELIA.TSSondage
#If Not PDA Then
Imports VELRELIA.Edition
#End If

Partial Public Class frmHote
    Inherits FormTS

#Region "méthodes privées"
    ''' <summary>
    ''' The late-arrivals control is built and added to its tab only on the first call, and stays
    ''' hidden until its data is loaded. Later calls reuse the same instance and only refresh its
    ''' properties before reloading.
    ''' </summary>
    Private Sub ChargeTabPageRetards()
        If ctrlHoteRetard Is Nothing Then
            Me.ctrlHoteRetard = New TSRetard.TS_HoteRetard
            Me.ctrlHoteRetard.Visible = False
            Me.ctrlHoteRetard.Location = New System.Drawing.Point(-1, 0)
            Me.ctrlHoteRetard.Name = "ctrlHoteRetard"
            Me.ctrlHoteRetard.Size = New System.Drawing.Size(578, 551)
            Me.tabPageRetards.Controls.Add(Me.ctrlHoteRetard)
        End If

        ' Host, establishment, school-year start and lock flag are all assigned before
        ' ChargeRetard is called, so each reload uses the form's current values rather than those
        ' from the previous call.
        Me.ctrlHoteRetard.Hote_Id = _Hote_Id
        Me.ctrlHoteRetard.Etab_Id = CInt(Me.cboEtab.Value)
        Me.ctrlHoteRetard.DateDebutAnneeSco = DateDebutAnneeSco
        Me.ctrlHoteRetard.Hote_Fiche_Bloque = Me.chkFicheBloque.Checked
        Me.ctrlHoteRetard.ChargeRetard()
        ' The control is shown only after ChargeRetard returns, so a first-time user never sees it
        ' empty.
        Me.ctrlHoteRetard.Visible = True
    End Sub

    ''' <summary>
    ''' Same create-once pattern as the other tabs. The access control gets more context than the
    ''' others: trimmed first and last name, mode, regime, outgoing division and the pass-card state
    ''' read from the identity control.
    ''' </summary>
    Private Sub ChargeTabPageAcces()
        If ctrlHoteAcces Is Nothing Then
            ctrlHoteAcces = New TSAcces.TS_HoteAcces
            Me.ctrlHoteAcces.Visible = False
            Me.ctrlHoteAcces.Location = New System.Drawing.Point(-1, 0)
            Me.ctrlHoteAcces.Name = "ctrlHoteAcces"
            Me.ctrlHoteAcces.Size = New System.Drawing.Size(578, 549)
            Me.tabPageAcces.Controls.Add(Me.ctrlHoteAcces)
        End If

        ctrlHoteAcces.Hote_Id = _Hote_Id
        ctrlHoteAcces.Hote_Elenom = Me.txtEleNom.Text.Trim
        ctrlHoteAcces.Hote_Elepre = Me.txtElePre.Text.Trim
        Me.ctrlHoteAcces.Etab_Id = CInt(Me.cboEtab.Value)
        ctrlHoteAcces.Hote_EleCom = _Hote_EleCom
        ctrlHoteAcces.Hote_Mode = CInt(Me.cboMode.Value)
        ctrlHoteAcces.Hote_Regime = CInt(Me.cboRegime.Value)
        ctrlHoteAcces.Hote_Fiche_Bloque = Me.chkFicheBloque.Checked
        ctrlHoteAcces.DivisionSortante = cboDivision.DivisionSortante
        ctrlHoteAcces.Carte_Pass = ctrlHoteIdentite.CartePassChecked
        ' The access control is handed the form's own ErrorProvider, so validation marks raised
        ' inside the access tab appear through the form's provider.
        ctrlHoteAcces.ErrorProviderHote = ErrorProvider
        ctrlHoteAcces.ChargeAcces()
        Me.ctrlHoteAcces.Visible = True
    End Sub

    ''' <summary>
    ''' Unlike the other tabs, the photocopy control is not hidden when it is created. It is still
    ''' made visible explicitly after ChargePhotocopie.
    ''' </summary>
    Private Sub ChargeTabPagePhotocop()
        If ctrlHotePhotocop Is Nothing Then
            ctrlHotePhotocop = New TSPhotocop.TS_HotePhotocop
            ctrlHotePhotocop.Location = New System.Drawing.Point(-1, 0)
            ctrlHotePhotocop.Name = "ctrlHotePhotocop"
            ctrlHotePhotocop.Size = New System.Drawing.Size(578, 548)
            Me.tabPagePhotocopie.Controls.Add(ctrlHotePhotocop)
        End If

        ctrlHotePhotocop.Hote_Id = _Hote_Id
        ctrlHotePhotocop.Etab_Id = CInt(Me.cboEtab.Value)
        ctrlHotePhotocop.Hote_EleCom = _Hote_EleCom
        ctrlHotePhotocop.Hote_Mode = CInt(Me.cboMode.Value)
        ctrlHotePhotocop.Hote_Regime = CInt(Me.cboRegime.Value)
        ctrlHotePhotocop.Hote_Fiche_Bloque = Me.chkFicheBloque.Checked
        ctrlHotePhotocop.Carte_Pass = Me.ctrlHoteIdentite.CartePassChecked
        ctrlHotePhotocop.ChargePhotocopie()
        Me.ctrlHotePhotocop.Visible = True
    End Sub

    Private Sub ChargeTabPageCles()
        If ctrlHoteClef Is Nothing Then
            ctrlHoteClef = New TSClef.TS_HoteClef
            Me.ctrlHoteClef.Visible = False
            Me.ctrlHoteClef.Location = New System.Drawing.Point(-1, 0)
            Me.ctrlHoteClef.Name = "ctrlHoteClef"
            Me.ctrlHoteClef.Size = New System.Drawing.Size(578, 549)
            Me.tabPageCle.Controls.Add(Me.ctrlHoteClef)
        End If

        ctrlHoteClef.Hote_Id = _Hote_Id
        ctrlHoteClef.Etab_Id = CInt(Me.cboEtab.Value)
        ctrlHoteClef.Hote_EleCom = _Hote_EleCom
        ctrlHoteClef.Hote_Regime = CInt(Me.cboRegime.Value)
        ' The display name is the trimmed last name, a single space, then the trimmed first name.
        ' For example, " X " and "Y " become "X Y". If both fields are empty, the result is a
        ' single space.
        ctrlHoteClef.Hote_NomPrenom = Me.txtEleNom.Text.Trim & " " & Me.txtElePre.Text.Trim
        ctrlHoteClef.Hote_Fiche_Bloque = Me.chkFicheBloque.Checked
        ctrlHoteClef.ChargeClef()
        Me.ctrlHoteClef.Visible = True
    End Sub

    ''' <summary>
    ''' The lease control only needs the host id and the lock flag before ChargeBail; it takes no
    ''' establishment, mode or regime.
    ''' </summary>
    Private Sub ChargeTabPageBaux()
        If ctrlHoteBail Is Nothing Then
            ctrlHoteBail = New TSBail.TS_HoteBail
            Me.ctrlHoteBail.Visible = False
            Me.ctrlHoteBail.Location = New System.Drawing.Point(-1, 0)
            Me.ctrlHoteBail.Name = "ctrlHoteBail"
            Me.ctrlHoteBail.Size = New System.Drawing.Size(578, 548)
            Me.tabPageBail.Controls.Add(Me.ctrlHoteBail)
        End If

        ctrlHoteBail.Hote_Id = _Hote_Id
        ctrlHoteBail.Hote_Fiche_Bloque = Me.chkFicheBloque.Checked
        ctrlHoteBail.ChargeBail()
        Me.ctrlHoteBail.Visible = True
    End Sub

    Private Sub ChargeTabPageArticleAVendre()
        If ctrlHoteArticleAVendre Is Nothing Then
            ctrlHoteArticleAVendre = New TSArticleAVendre.TS_HoteArticleAVendre
            ctrlHoteArticleAVendre.Visible = False
            ctrlHoteArticleAVendre.Location = New System.Drawing.Point(-1, 0)
            ctrlHoteArticleAVendre.Name = "ctrlHoteArticleAVendre"
            ctrlHoteArticleAVendre.Size = New System.Drawing.Size(578, 548)
            tabPageArticleAVendre.Controls.Add(ctrlHoteArticleAVendre)
        End If

        ctrlHoteArticleAVendre.Hote_Id = _Hote_Id
        Me.ctrlHoteArticleAVendre.Etab_Id = CInt(Me.cboEtab.Value)
        ctrlHoteArticleAVendre.Hote_EleCom = _Hote_EleCom
        ctrlHoteArticleAVendre.Hote_Mode = CInt(Me.cboMode.Value)
        ctrlHoteArticleAVendre.Hote_Fiche_Bloque = Me.chkFicheBloque.Checked
        ctrlHoteArticleAVendre.ChargeArticleAVendre()
        Me.ctrlHoteArticleAVendre.Visible = True
    End Sub

    ''' <summary>
    ''' The survey control, like the lease control, is given only the host id and the lock flag
    ''' before it loads.
    ''' </summary>
    Private Sub ChargeTabPageSondage()
        If ctrlHoteSondage Is Nothing Then
            ctrlHoteSondage = New TSSondage.TS_HoteSondage
            Me.ctrlHoteSondage.Visible = False
            Me.ctrlHoteSondage.Location = New System.Drawing.Point(-1, 0)
            Me.ctrlHoteSondage.Name = "ctrlHoteSondage"
            Me.ctrlHoteSondage.Size = New System.Drawing.Size(578, 548)
            Me.tabPageSondage.Controls.Add(Me.ctrlHoteSondage)
        End If

        Me.ctrlHoteSondage.Hote_Id = Me._Hote_Id
        Me.ctrlHoteSondage.Hote_Fiche_Bloque = Me.chkFicheBloque.Checked
        Me.ctrlHoteSondage.ChargeSondage()
        Me.ctrlHoteSondage.Visible = True
    End Sub

    ''' <summary>
    ''' This method asks the Self control whether passages must be recalculated under the tariff
    ''' mode; the optional flag forces a silent recalculation over the term. It reads ctrlHoteSelf
    ''' before anything else, so that control must already exist when this is called.
    ''' </summary>
    Private Sub GererRetroactifSurPassagesSelf(Optional ByVal bForcerRecalculSilencieuxSurTrimestre As Boolean = False)
        If Me.ctrlHoteSelf.ProposerRecalculerPassageModeTarif(bForcerRecalculSilencieuxSurTrimestre, False) = True Then
            ' Only when the recalculation was accepted is the Self tab set up again, its data
            ' reloaded and the Self balance shown again, so that the screen matches the
            ' recalculated passages.
            Me.ChargeTabPageSelf()

            Me.ctrlHoteSelf.ChargeSelf()

            Me.AffichSoldeSelf()
        End If
    End Sub

    Private Sub MajTarifs()
        'Mets à jour les tarifs appliqués à l'hôte
        Dim cleAppli As Appli

        ' There are two paths. When TarifsAppliques has been filled, each held tariff is written
        ' back. Otherwise the database is checked so that the host has at least one Cafet tariff.
        If Not TarifsAppliques Is Nothing Then
            For Each cleAppli In TarifsAppliques.Keys
                ' Each tariff is updated in its own Try with an empty Catch, so a failure on one
                ' entry is ignored and the remaining entries are still written.
                Try
                    Dim t As HoteTarif = CType(TarifsAppliques.Item(cleAppli), HoteTarif)
                    ' The current host id is stamped on each tariff before UpdateTarif, so every
                    ' row is written for this host.
                    t.Hote_Id = _Hote_Id

                    t.UpdateTarif()
                Catch
                End Try
            Next
        Else
            'Mise à jour des tarifs
            If ListAppli(ComptaClasseAppli.Cafet).IsActivate Then
                ' This branch only runs when the Cafet application is activated; otherwise the
                ' method does nothing when no tariffs are held.
                Dim Requete As String = ""
                'Récupération du tarif appliqué à l'hôte
                Dim Rs As New DataSet
                Dim Rs1 As New DataSet

                Dim intIdTarif As Integer = -1
                Dim dr As DataRow

                Requete = "  SELECT * "
                Requete = Requete & " FROM TSC_HoteTarif "
                Requete = Requete & "   INNER JOIN TSC_Tarif USING (Tarif_Id) "
                Requete = Requete & " WHERE Appli_Id = " & ComptaClasseAppli.Cafet
                ' The host id is joined directly into the SQL text. The query finds the Cafet
                ' tariffs already linked to this host.
                Requete = Requete & " AND Hote_Id = " & Me._Hote_Id
                ' If the select fails, the method leaves quietly and nothing is inserted.
                If Not BDD.ExecuteSelect(Requete, "HoteTarif", Rs1) Then
                    Exit Sub
                End If

                'Insertion d'un tarif à 0 pour l'élève s'il n'existe pas
                If Rs1.Tables(0).Rows.Count = 0 Then

                    'Récupération de la liste des tarifs de stage
                    Requete = "  SELECT * "
                    Requete = Requete & " FROM TSC_Tarif "
                    Requete = Requete & "   INNER JOIN TSC_Prix USING (Tarif_Id) "
                    Requete = Requete & " WHERE Appli_Id = " & ComptaClasseAppli.Cafet

                    Dim Rs2 As New DataSet
                    ' This reads every Cafet tariff with its prices. A failed select again ends
                    ' the method without inserting anything.
                    If Not BDD.ExecuteSelect(Requete, "ListeTarif", Rs2) Then
                        Exit Sub
                    End If
                    ' The first row whose Prix_Montant equals 100 wins; if none matches, the
                    ' tariff of the last row read is kept. For example, amounts 80, 100, 120 pick
                    ' the 100 row's tariff, while amounts 80, 120 pick the 120 row's tariff.
                    For Each dr In Rs2.Tables(0).Rows
                        If dr("Prix_Montant") = 100 Then
                            intIdTarif = CInt(dr("Tarif_Id"))
                            Exit For
                        End If
                        intIdTarif = CInt(dr("Tarif_Id"))
                    Next

                    'Insertion du tarif
                    If intIdTarif > 0 Then
                        Requete = " INSERT INTO TSC_HoteTarif "
                        Requete = Requete & " (Hote_Id, Tarif_Id"
                        Requete = Requete & " ) VALUES ("
                        Requete = Requete & Me._Hote_Id & "," & intIdTarif & ")"
                        If Not BDD.ExecuteInsert(Requete) Then Exit Sub
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' bValue True puts the form in edit mode and False returns it to browsing. Every tab except
    ''' the selected one is either hidden, because its module is inactive, or disabled while editing
    ''' and enabled again afterwards. The selected tab itself is never changed by the loop.
    ''' </summary>
    Private Sub ValideControlHote(ByVal bValue As Boolean)
        'Affichage des Onglets en modif
        Dim tab As Infragistics.Win.UltraWinTabControl.UltraTab

        For Each tab In tabHote.Tabs
            If Not tab.Selected Then
                ' The loop compares lower-cased keys, but the Select Case below compares the exact
                ' key text, for example "Reservation" and "ArticleAVendre".
                If tab.Key.ToLower = "reservation" AndAlso (Not ListAppli(ComptaClasseAppli.Reserv).IsActivate) Then
                    tab.Visible = False
                ElseIf tab.Key.ToLower = "cafeteria" AndAlso (Not ListAppli(ComptaClasseAppli.Cafet).IsActivate) Then
                    tab.Visible = False
                ElseIf tab.Key.ToLower = "photocopies" AndAlso (Not ListAppli(ComptaClasseAppli.Photocop).IsActivate) Then
                    tab.Visible = False
                ElseIf tab.Key.ToLower = "retards" AndAlso (Not ListAppli(ComptaClasseAppli.Retard).IsActivate) Then
                    tab.Visible = False
                ElseIf tab.Key.ToLower = "acces" AndAlso (Not ListAppli(ComptaClasseAppli.Acces).IsActivate) Then
                    tab.Visible = False
                ElseIf tab.Key.ToLower = "cles" AndAlso (Not ListAppli(ComptaClasseAppli.Clef).IsActivate) Then
                    tab.Visible = False
                ElseIf tab.Key.ToLower = "baux" AndAlso (Not ListAppli(ComptaClasseAppli.Bail).IsActivate) Then
                    tab.Visible = False
                ElseIf tab.Key.ToLower = "articleavendre" AndAlso (Not ListAppli(ComptaClasseAppli.AAV).IsActivate) Then
                    tab.Visible = False
                ElseIf tab.Key.ToLower = "sondage" AndAlso (Not ListAppli(ComptaClasseAppli.Sondage).IsActivate) Then
                    tab.Visible = False
                ElseIf tab.Key.ToLower = "self" AndAlso (Not ListAppli(ComptaClasseAppli.Self).IsActivate) Then
                    tab.Visible = False
                    ' When the Self module is inactive, the Configuration tab is hidden as well,
                    ' even if it is the selected tab.
                    Me.tabHote.Tabs.Item("Configuration").Visible = False
                Else
                    tab.Enabled = Not bValue
                End If
            End If
        Next tab

        ' Edit mode is passed to the selected tab's control. A control that has not been created
        ' yet is loaded first, so the ValideControl call never runs on Nothing.
        Select Case Me.tabHote.SelectedTab.Key
            Case "Identite"
                ValideControlGeneral(bValue)
            Case "Configuration"
                ValideControlConfiguration(bValue)
            Case "Self"
                If Me.ctrlHoteSelf Is Nothing Then ChargeTabPageSelf()
                Me.ctrlHoteSelf.ValideControlSelf(bValue)
            Case "Reservation"
                If Me.ctrlHoteReserv Is Nothing Then ChargeTabPageReserv()
                Me.ctrlHoteReserv.ValideControlReservation(bValue)
            Case "Cafeteria"
                If Me.ctrlHoteCafet Is Nothing Then ChargeTabPageCafet()
                Me.ctrlHoteCafet.ValideControlCafet(bValue)
            Case "Retards"
                If Me.ctrlHoteRetard Is Nothing Then ChargeTabPageRetards()
                Me.ctrlHoteRetard.ValideControlRetard(bValue)
            Case "Acces"
                If Me.ctrlHoteAcces Is Nothing Then ChargeTabPageAcces()
                Me.ctrlHoteAcces.ValideControlAcces(bValue)
            Case "Photocopies"
                If Me.ctrlHotePhotocop Is Nothing Then ChargeTabPagePhotocop()
                Me.ctrlHotePhotocop.ValideControlPhotocopie(bValue)
            Case "Baux"
                If Me.ctrlHoteBail Is Nothing Then ChargeTabPageBaux()
                Me.ctrlHoteBail.ValideControlBail(bValue)
            Case "ArticleAVendre"
                If Me.ctrlHoteArticleAVendre Is Nothing Then ChargeTabPageArticleAVendre()
                Me.ctrlHoteArticleAVendre.ValideControlArticleAVendre(bValue)
            Case "Sondage"
                If Me.ctrlHoteSondage Is Nothing Then ChargeTabPageSondage()
                Me.ctrlHoteSondage.ValideControlSondage(bValue)
        End Select

        ' While editing, the listing, filter, sort, card button, control bar and presence option
        ' are disabled, so the user cannot move to another host mid-edit. ModeSaisie is set last,
        ' once the controls reflect the new state.
        Me.pnlBoutons.Visible = Not bValue
        Me.cmdLister.Enabled = Not bValue
        Me.cboFiltreEtab.Enabled = Not bValue
        Me.cboTri.Enabled = Not bValue
        Me.txtCarte.ButtonEnabled = Not bValue
        Me.xgrpControlBarre.Enabled = Not bValue
        Me.pnlBoutons.Enabled = Not bValue
        Me.optPresenceAbsence.Enabled = Not bValue

        ModeSaisie = bValue
    End Sub

#End Region

#Region "Méthodes publiques"
    ''' <summary>
    ''' Fills cboRegime with every regime sorted by label, using Regime_Id as the value and
    ''' Regime_Lib as the text shown.
    ''' </summary>
    Public Sub SelectListeRegime()

        Dim Requete As String = "SELECT Regime_Id, Regime_Lib "
        Requete = Requete & "FROM TSF_Regime "
        Requete = Requete & "ORDER BY Regime_Lib "

        VELRELIA.Global.Controls.RempliCombo(Requete, Me.cboRegime, "Regime_Id", "Regime_Lib")
    End Sub

    Public Sub SelectListeMode()
        VELRELIA.Global.Controls.RempliCombo(Liste.ListeMode, Me.cboMode)
    End Sub

    ''' <summary>
    ''' Every tab of the three tab controls gets Tag = False. A child control is reset only if it
    ''' has already been created.
    ''' </summary>
    ''' <summary>
    ''' Onglet Identité : en saisie seul l'onglet en cours reste accessible ; sur l'onglet Général, la
    ''' fiche (nom, établissement, division, carte...) et l'identité ne sont modifiables qu'en saisie,
    ''' avec les boutons Valider et Annuler.
    ''' </summary>
    Private Sub ValideControlGeneral(ByVal bValue As Boolean)
        For Each tab As Infragistics.Win.UltraWinTabControl.UltraTab In tabGeneral.Tabs
            If Not tab.Selected Then tab.Enabled = Not bValue
        Next
        ' When another sub-tab is selected, the identity panel, card field and Valider/Annuler
        ' buttons keep whatever state they already had.
        If tabGeneral.SelectedTab.Key = "General" Then
            pnlHote.Enabled = bValue
            txtCarte.Enabled = bValue
            ctrlHoteIdentite.ValideControlIdentite(bValue)
            cmdValiderHote.Visible = bValue
            cmdAnnulerHote.Visible = bValue
        End If
    End Sub

    ''' <summary>Onglet Configuration : en saisie seul l'onglet en cours reste accessible.</summary>
    Private Sub ValideControlConfiguration(ByVal bValue As Boolean)
        For Each tab As Infragistics.Win.UltraWinTabControl.UltraTab In tabConfiguration.Tabs
            If Not tab.Selected Then tab.Enabled = Not bValue
        Next
    End Sub

    Private Sub ResetTab()
        Dim tab As Infragistics.Win.UltraWinTabControl.UltraTab

        For Each tab In Me.tabHote.Tabs
            tab.Tag = False
        Next
        For Each tab In Me.tabGeneral.Tabs
            tab.Tag = False
        Next
        For Each tab In Me.tabConfiguration.Tabs
            tab.Tag = False
        Next

        ' Only the Self, reservation, cafeteria, late-arrival, access, photocopy, key and
        ' item-for-sale controls are reset here. The lease and survey controls are left as they
        ' are.
        If Not Me.ctrlHoteSelf Is Nothing Then Me.ctrlHoteSelf.ResetTab()
        If Not Me.ctrlHoteReserv Is Nothing Then Me.ctrlHoteReserv.ResetTab()

        If Not Me.ctrlHoteCafet Is Nothing Then Me.ctrlHoteCafet.ResetTab()
        If Not Me.ctrlHoteRetard Is Nothing Then Me.ctrlHoteRetard.ResetTab()
        If Not Me.ctrlHoteAcces Is Nothing Then Me.ctrlHoteAcces.ResetTab()
        If Not Me.ctrlHotePhotocop Is Nothing Then Me.ctrlHotePhotocop.ResetTab()
        If Not Me.ctrlHoteClef Is Nothing Then Me.ctrlHoteClef.ResetTab()
        If Not Me.ctrlHoteArticleAVendre Is Nothing Then Me.ctrlHoteArticleAVendre.ResetTab()

    End Sub

#End Region

End Class
