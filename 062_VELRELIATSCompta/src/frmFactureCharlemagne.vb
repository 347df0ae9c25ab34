''' <summary>
''' Screen that lists student balances for a chosen period and lets the user tick rows. For each
''' ticked row it posts one entry that brings the balance back to zero, then writes the
''' tab-separated billing file.
''' </summary>
Public Class frmFactureCharlemagne

    Public Sub New()
        MyBase.New()

        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()
    End Sub

    '******** Chaine de ressource ***************
    Private rmLibelle As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSCompta", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmMessage As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Message_TSCompta", GetType(VELRELIA.Ressources.Ressources).Assembly)

    '*********Objetc effectuant des requetes Global.Database ***************
    Private configCharlemagne As VELRELIA.Global.Charlemagne

    '*******************************************************************************
    'Méthode appelée pour charger les composants de la feuille
    '*******************************************************************************
    Public Overrides Sub ChargeFeuille()
        Me.Visible = False

        cmdExecuter.Enabled = False
        ' The default period is the previous calendar month. For any day of a month M, it runs
        ' from the 1st of M-1 to the last day of M-1.
        tsPeriode.DateDebut = (New Date(Now.Year, Now.Month, 1, 0, 0, 0)).AddMonths(-1)
        tsPeriode.DateFin = (New Date(Now.Year, Now.Month, 1, 0, 0, 0)).AddDays(-1)

        filterHote.Fichier = VELRELIA.Global.Variables.FilterDir & "\" & CType(VELRELIA.Global.FichierFiltre.Compta_HoteCharlemagne, [String])

        ActualiserConfigCharlemagne()

        Me.Visible = True

        Me.Focus()
    End Sub


    '*******************************************************************************
    'Déclenche l'initialisation du grid dans le cas d'un changement sur les champs
    'du haut
    '*******************************************************************************
    Private Sub changement_champs_du_haut() Handles filterHote.SelectChanged, tsPeriode.ValueChanged
        ' Any change of criteria empties the grid and disables Exporter, so rows computed for
        ' other criteria cannot be exported.
        InitGridHote()
    End Sub

    Private Sub chkInclureSoldesPositifs_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkInclureSoldesPositifs.CheckedChanged
        InitGridHote()
    End Sub

    '*******************************************************************************
    'Bouton Visualiser (Select des factures)
    '*******************************************************************************
    Private Sub cmdAppliquer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAppliquer.Click
        StartTraitement(AddressOf SelectFactureCharlemagne, grdHote.ProgressBar)

        Dim nbrHoteSelected, nbrHoteSansIdCharlemagne, nbrHoteAvecSoldeDebutDifferentZero As Integer
        nbrHoteSelected = 0
        nbrHoteSansIdCharlemagne = 0
        nbrHoteAvecSoldeDebutDifferentZero = 0

        Dim lig As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim le_grid_enumerator As Infragistics.Win.UltraWinGrid.RowEnumerator
        le_grid_enumerator = grdHote.Rows.GetEnumerator()
        While le_grid_enumerator.MoveNext()
            lig = le_grid_enumerator.Current

            If CType(lig.Cells("select").Value, Boolean) = True Then
                nbrHoteSelected += 1
            End If

            ' A missing or non-numeric identifier takes precedence. Such a row is painted red and
            ' is not checked for a non-zero opening balance.
            If IsDBNull(lig.Cells("HoteInfos_Identifiant").Value) = True OrElse IsNumeric(lig.Cells("HoteInfos_Identifiant").Value) = False Then
                'Tooltip sur la ligne en rouge pour préciser le problème
                lig.ToolTipText = "Cet élève ne possède pas d'identifiant Charlemagne." & vbCrLf & "Un import Charlemagne est requis pour lui attribuer."

                'L'effet de la transaction s'annule à cause de cette erreur. On laisse donc le champ en rouge pour que l'utilisateur sache que l'élève concerné ne sera pas réglé par Charlemagne
                lig.Appearance.BackColor = Color.Red
                lig.Appearance.ForeColor = Color.White

                nbrHoteSansIdCharlemagne += 1
            ElseIf lig.Cells("Solde_Debut_Num").Value <> 0 Then
                'Tooltip sur la case en bleu pour préciser le problème
                lig.Cells("Solde_Debut").ToolTipText = "Le solde de chaque élève est généralement de 0 en début de période."

                lig.Cells("Solde_Debut").Appearance.BackColor = Color.Cyan

                nbrHoteAvecSoldeDebutDifferentZero += 1
            End If
        End While

        ' Recounts the ticked rows from scratch. Afterwards the CellChange handler only moves this
        ' counter by one per click.
        grdHote.NbSelect = nbrHoteSelected

        cmdAppliquer.Visible = False
        ' Export needs at least one ticked row and read-write access to the export right. The same
        ' rule is repeated in both grid event handlers.
        cmdExecuter.Enabled = (grdHote.NbSelect > 0 AndAlso VELRELIA.Global.Autorisation.TypeAcces(VELRELIA.Global.Droit.Compta_Facturation_GenerationFactureCharlemagne) = VELRELIA.Global.TypeAcces.Lecture_Ecriture)

        'Message d'avertissement pour l'utilisateur en cas d'erreur
        Dim msgAvertissement As String = ""
        ' Only one warning is shown. When both problems exist, the missing-identifier warning
        ' replaces the opening-balance one.
        If nbrHoteSansIdCharlemagne > 0 Then
            msgAvertissement = IIf(nbrHoteSansIdCharlemagne = 1, "1 élève n'a pas", CType(nbrHoteSansIdCharlemagne, [String]) & " élèves n'ont pas") & " d'identifiant Charlemagne."
            msgAvertissement &= vbCrLf & "Pourtant cette information est OBLIGATOIRE afin de transférer la facturation d'un élève dans Charlemagne."
            msgAvertissement &= vbCrLf & vbCrLf & "Pour remédier à ce problème, il faut refaire un import depuis Charlemagne."

            msgAvertissement &= vbCrLf & vbCrLf & IIf(nbrHoteSansIdCharlemagne = 1, "(La ligne de cet élève apparaît", "(Les lignes de ces " & nbrHoteSansIdCharlemagne & " élèves apparaissent") & " en rouge)"
        ElseIf nbrHoteAvecSoldeDebutDifferentZero > 0 Then
            msgAvertissement = IIf(nbrHoteAvecSoldeDebutDifferentZero = 1, "1 élève a", CType(nbrHoteAvecSoldeDebutDifferentZero, [String]) & " élèves ont") & " un solde différent de 0 en début de période."
            msgAvertissement &= vbCrLf & "En théorie, à chaque fin de période le solde des élèves est remis à 0 et donc chaque élève devrait commencer sa nouvelle période avec un solde nul."
            msgAvertissement &= vbCrLf & vbCrLf & "Vous avez peut-être oublié de facturer une période précédente ?"

            'L'utilisateur a certains élève n'ayant pas un solde nul en début de période, ce qui peut générer une erreur, mais à l'utilisateur aussi peut être de faire l'erreur
            msgAvertissement &= vbCrLf & vbCrLf & IIf(nbrHoteAvecSoldeDebutDifferentZero = 1, "(La case du solde de cet élève apparaît", "(La case du solde de ces " & nbrHoteAvecSoldeDebutDifferentZero & " élèves apparaissent") & " en bleu)"
        End If

        If msgAvertissement.Length > 0 Then
            MessageBox.Show(msgAvertissement, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    '*******************************************************************************
    'Bouton Exporter facturation dans Charlemagne
    '*******************************************************************************
    Private Sub cmdExecuter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExecuter.Click
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        Try
            If grdHote.NbSelect = 0 Then
                Throw New Exception("Veuillez sélectionner au moins 1 élève dont on veut exporter la facturation dans Charlemagne")
            End If

            'Vérification qu'on a bien un id Charlemagne pour chacun des élèves sélectionnés 
            'et qu'on ne facture pas des périodes déjà cloturées (à cause de l'utilisation d'une nouvelle période)
            Dim listeLiaisonComptaPourVerifCloture As [String] = ""
            Dim premierDateFinClotureBloquante As Date = Nothing
            Dim lig As Infragistics.Win.UltraWinGrid.UltraGridRow
            Dim le_grid_enumerator As Infragistics.Win.UltraWinGrid.RowEnumerator
            le_grid_enumerator = grdHote.Rows.GetEnumerator()
            While le_grid_enumerator.MoveNext()
                lig = le_grid_enumerator.Current

                If CType(lig.Cells("select").Value, Boolean) = True Then
                    ' Uses the same identifier rule as Visualiser. Here, though, a single such row
                    ' stops the whole export before anything is written.
                    If IsDBNull(lig.Cells("HoteInfos_Identifiant").Value) = True OrElse IsNumeric(lig.Cells("HoteInfos_Identifiant").Value) = False Then
                        Throw New Exception("L'élève '" & lig.Cells("Hote_Elenom").Value & " " & lig.Cells("Hote_Elepre").Value & "' n'a pas d'identifiant Charlemagne." & vbCrLf & "Il est donc impossible d'exporter sa facturation dans Charlemagne")
                    End If

                    'Stocke la liste des liaisons comptas+établissement pour se renseigner ensuite auprès de la base la date de cloture (annuelle ou trimestrielle,...) la précédent chaque début pour être informé sur la date la plus tardive de cloture
                    'et ainsi pouvoir vérifier avant l'export qu'on est bien avant cette période là pour toutes les liaisons comptas+établissement
                    If Not listeLiaisonComptaPourVerifCloture.Contains("*" & lig.Cells("Etab_Id").Value & "*") Then
                        Dim dateDebutNouvellePeriode As Date = VELRELIA.Global.Data.GetLastDateBFM(CType(lig.Cells("Etab_Id").Value, Integer))

                        ' Nothing for a DateTime is DateTime.MinValue, used here as "no date seen
                        ' yet". The loop keeps the latest date over all ticked establishments.
                        If premierDateFinClotureBloquante = Nothing Then
                            premierDateFinClotureBloquante = dateDebutNouvellePeriode
                        ElseIf premierDateFinClotureBloquante < dateDebutNouvellePeriode Then
                            premierDateFinClotureBloquante = dateDebutNouvellePeriode
                        End If

                        listeLiaisonComptaPourVerifCloture &= "*" & lig.Cells("Etab_Id").Value & "*"
                    End If
                End If
            End While

            'Vérif de la date la plus tardive de cloture la plus tardive (clôture qui ne peut donc être enfreinte pour aucun des établissements sélectionnés)
            If premierDateFinClotureBloquante <> Nothing AndAlso premierDateFinClotureBloquante.Date >= tsPeriode.DateFin.Date Then
                'Impossible car la date du premier signe de -- donc le début d'une nouvelle période est avant ou correspond à la date de fin de cette période
                'elle correspond au début d'une nouvelle période non encore cloturée ou au début de la période suivante directement derrière la période à facturer si celle ci n'est pas encore cloturée
                Throw New Exception("La période que vous cherchez à facturer est déjà clôturée, ce qui rend impossible l'écriture comptable nécessaire pour la remise à 0 des soldes." & vbCrLf & vbCrLf & "Vous devez annuler la (ou les) clôture(s) bloquante(s).")
            End If

            ' A period ending after today needs an explicit Yes. No and Cancel both abort through
            ' the Catch below.
            If tsPeriode.DateFin.Date > Now.Date Then
                If MessageBox.Show("La période à facturer n'est pas encore terminée." & vbCrLf & vbCrLf & "Êtes-vous bien sûr de vouloir la facturer maintenant ?", Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation) <> DialogResult.Yes Then
                    Throw New Exception("Exportation annulée par l'utilisateur")
                End If
            End If


            'Chargement de la config de Charlemagne en base
            If Not configCharlemagne.ChargerConfig() Then
                Throw New Exception(VELRELIA.Global.Variables.BDD.ErrorMessage)
            End If

            'On teste si on peut écrire vers le fichier de sortie à exporter
            configCharlemagne.VerifierCheminExport()

            'On teste si c'est le bon PC qui réalise cet export
            If Not configCharlemagne.IsPcLiaisonCharlemagne() Then
                Throw New Exception("Ce PC n'est pas celui en charge de la liaison avec Charlemagne")
            End If

            Dim montantFacturationTotal As Double = 0
            Dim montantRemboursementTotal As Double = 0

            Dim msg As String = "Vous êtes sur le point d'exporter un montant total" & vbCrLf

            ' These totals are parsed back from the display text. A value that does not parse, or
            ' is zero, is left out of the message.
            If Double.TryParse(txtMontantFactureTotal.Text, montantFacturationTotal) AndAlso montantFacturationTotal <> 0 Then
                msg &= "de facturation de " & txtMontantFactureTotal.Text & " " & Environnement.Environnement.GetCurrencySymbol() & vbCrLf
            End If
            If Double.TryParse(txtMontantRemboursementTotal.Text, montantRemboursementTotal) AndAlso montantRemboursementTotal <> 0 Then
                msg &= "de remboursement de " & txtMontantRemboursementTotal.Text & " " & Environnement.Environnement.GetCurrencySymbol() & vbCrLf
            End If
            If montantFacturationTotal <> 0 AndAlso montantRemboursementTotal <> 0 Then
                ' The refund total is negative, so this sum is the net amount. Billing 120 and
                ' refund -20 give 100.
                msg &= "soit un MONTANT GLOBAL de " & (montantFacturationTotal + montantRemboursementTotal) & " " & Environnement.Environnement.GetCurrencySymbol() & vbCrLf
            End If

            msg &= "réparti entre " & grdHote.NbSelect & " élève" & IIf(grdHote.NbSelect > 1, "s.", ".") & vbCrLf
            msg &= vbCrLf & "Êtes-vous sûr de vouloir continuer ?"

            If MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation) <> DialogResult.Yes Then
                Throw New Exception("Exportation annulée par l'utilisateur")
            End If

            GenererFacturationCharlemagne()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

    '*******************************************************************************
    'Calcul le total de la ligne de grille modifée et sélectionnée
    '*******************************************************************************
    Private Sub grdHote_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdHote.CellChange
        ' Pushes the pending cell edit into the data source, so the values read below and in
        ' CalculTotal already include it.
        grdHote.UpdateData()
        grdHote.Update()

        ' Adjusts the count by one per toggle instead of recounting. It relies on the starting
        ' value set by the recount in Visualiser.
        If e.Cell.Column.Key.ToLower = "select" Then
            If CType(e.Cell.Text, Boolean) Then
                grdHote.NbSelect += 1
            Else
                grdHote.NbSelect -= 1
            End If
        End If

        CalculTotal()

        cmdExecuter.Enabled = (grdHote.NbSelect > 0 AndAlso VELRELIA.Global.Autorisation.TypeAcces(VELRELIA.Global.Droit.Compta_Facturation_GenerationFactureCharlemagne) = VELRELIA.Global.TypeAcces.Lecture_Ecriture)
    End Sub

    '*******************************************************************************
    'Changement de sélection dans le grid
    '*******************************************************************************
    Private Sub grdHote_SelectChange() Handles grdHote.SelectChange
        grdHote.UpdateData()
        grdHote.Update()

        CalculTotal()

        cmdExecuter.Enabled = (grdHote.NbSelect > 0 AndAlso VELRELIA.Global.Autorisation.TypeAcces(VELRELIA.Global.Droit.Compta_Facturation_GenerationFactureCharlemagne) = VELRELIA.Global.TypeAcces.Lecture_Ecriture)
    End Sub


    '*******************************************************************************
    'Actualise les infos de la config charlemagne en session
    '*******************************************************************************
    Private Sub ActualiserConfigCharlemagne()
        configCharlemagne = New VELRELIA.Global.Charlemagne()

        If Not configCharlemagne.ChargerConfig() Then
            MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' A date equal to Nothing, which is DateTime.MinValue, means no successful export has been
        ' recorded yet.
        If configCharlemagne.ConfigCharlemagne_ExportLastSynchroOk = Nothing Then
            lblCharlemagneExportLastSynchroOk.Text = "Jamais"
        Else
            lblCharlemagneExportLastSynchroOk.Text = configCharlemagne.ConfigCharlemagne_ExportLastSynchroOk.ToString("dddd dd/MM/yyyy à HH:mm")
        End If
    End Sub

    '*******************************************************************************
    'Selection des factures Charlemagnes
    '*******************************************************************************
    Private Sub SelectFactureCharlemagne()
        grdHote.BeginUpdate()

        ' InitGridHote empties the grid on every change of filter, period or checkbox. A non-empty
        ' grid therefore already matches the current criteria and is not queried again.
        If grdHote.Rows.Count = 0 Then
            SelectListeHote()
        End If

        ' Checked after each step so that a cancelled run resets the grid instead of showing
        ' partial totals.
        If TraitementAnnule = True Then
            AnnulationSelectSolde()
            Exit Sub
        End If

        'Calcul du montant total de toutes les factures sélectionnées
        CalculTotal()

        If TraitementAnnule = True Then
            AnnulationSelectSolde()
            Exit Sub
        End If

        grdHote.EndUpdate()

        StopTraitement()
    End Sub

    '*******************************************************************************
    'Calcul du total des factures sélectionnées
    '*******************************************************************************
    Private Sub CalculTotal()
        Dim soldeDebutTotal As Integer = 0
        Dim soldeFinTotal As Integer = 0
        Dim montantFacturationTotal As Integer = 0
        Dim montantRemboursementTotal As Integer = 0

        Dim lig As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim le_grid_enumerator As Infragistics.Win.UltraWinGrid.RowEnumerator
        le_grid_enumerator = grdHote.Rows.GetEnumerator()
        While le_grid_enumerator.MoveNext()
            lig = le_grid_enumerator.Current

            If CType(lig.Cells("Select").Value, Boolean) = True Then
                ' Totals are kept as Integer amounts and only turned into display text at the end,
                ' by AmountToDecimal.
                soldeDebutTotal += lig.Cells("Solde_Debut_Num").Value
                soldeFinTotal += lig.Cells("Solde_Fin_Num").Value

                ' Amounts of zero or less go to the refund total, which is therefore zero or
                ' negative.
                If lig.Cells("Montant_Facture_Num").Value > 0 Then
                    montantFacturationTotal += lig.Cells("Montant_Facture_Num").Value
                Else
                    montantRemboursementTotal += lig.Cells("Montant_Facture_Num").Value
                End If
            End If
        End While

        txtSoldeDebutTotal.Text = Conversion.Convert.AmountToDecimal(soldeDebutTotal)
        txtSoldeFinTotal.Text = Conversion.Convert.AmountToDecimal(soldeFinTotal)
        txtMontantFactureTotal.Text = Conversion.Convert.AmountToDecimal(montantFacturationTotal)
        txtMontantRemboursementTotal.Text = Conversion.Convert.AmountToDecimal(montantRemboursementTotal)
    End Sub

    Private Sub InitGridHote()
        grdHote.BeginUpdate()
        grdHote.Clear()
        grdHote.EndUpdate()
        txtSoldeDebutTotal.Text = Conversion.Convert.AmountToDecimal(0)
        txtSoldeFinTotal.Text = Conversion.Convert.AmountToDecimal(0)
        txtMontantFactureTotal.Text = Conversion.Convert.AmountToDecimal(0)
        txtMontantRemboursementTotal.Text = Conversion.Convert.AmountToDecimal(0)
        cmdAppliquer.Visible = True

        cmdExecuter.Enabled = False
    End Sub

    Private Sub SelectListeHote()
        Dim rmMode As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Mode", GetType(VELRELIA.Ressources.Ressources).Assembly)

        '--------------- Sélection de la liste des hôtes (à Charlemagne), ayant réalisés des produits pendant la période
        Dim DateD_SQL As String = Conversion.Convert.ToDateBDD(tsPeriode.DateDebut.Date)
        ' One day is added to the end date because the query compares with a strict "<". Movements
        ' at any time on the last day of the period are still counted.
        Dim DateF_SQL As String = Conversion.Convert.ToDateBDD(tsPeriode.DateFin.Date.AddDays(1))

        '----Donc on calcule le montant des produits réalisés
        Dim req_sql As String = "SELECT True::boolean as select, TSF_Hote.Etab_Id, TSF_Hote.Hote_Id, HoteInfos_Identifiant, Hote_EleNom, Hote_ElePre, "
        req_sql &= vbTab & "TSF_Division.Division_Divcod, "
        req_sql &= vbTab & "TSF_Regime.Regime_Lib, "
        req_sql &= vbTab & "CASE Hote_Mode "
        ' Mode labels come from the resources, keyed by the mode number. The number itself is kept
        ' in Hote_Mode_Num for the refund call.
        req_sql &= vbTab & vbTab & "WHEN " & CType(VELRELIA.Global.Mode.ModeDefaut, Integer) & " THEN '" & rmMode.GetString(CType(VELRELIA.Global.Mode.ModeDefaut, Integer)) & "' "
        req_sql &= vbTab & vbTab & "WHEN " & CType(VELRELIA.Global.Mode.ModeSM, Integer) & " THEN '" & rmMode.GetString(CType(VELRELIA.Global.Mode.ModeSM, Integer)) & "' "
        req_sql &= vbTab & vbTab & "WHEN " & CType(VELRELIA.Global.Mode.ModeMS, Integer) & " THEN '" & rmMode.GetString(CType(VELRELIA.Global.Mode.ModeMS, Integer)) & "' "
        req_sql &= vbTab & "END AS Hote_Mode, Hote_Mode AS Hote_Mode_Num,"
        req_sql &= vbTab & "Hote_Carte, "
        req_sql &= "  TSC_Journal.Compte_Id, "
        ' Balances are credits minus debits, with missing amounts counted as zero. Solde_Debut_Num
        ' keeps only movements before the period start. Solde_Fin_Num keeps everything up to the
        ' end of the last day, opening balance included.
        req_sql &= "  COALESCE(SUM(CASE Journal_Date_Heure_Action < " & DateD_SQL & " WHEN True THEN COALESCE(Journal_Mnt_Credit,0) - COALESCE(Journal_Mnt_Debit,0) ELSE 0 END), 0) AS Solde_Debut_Num, "
        req_sql &= "  COALESCE(SUM(CASE Journal_Date_Heure_Action < " & DateF_SQL & "   WHEN True THEN COALESCE(Journal_Mnt_Credit,0) - COALESCE(Journal_Mnt_Debit,0) ELSE 0 END), 0) AS Solde_Fin_Num, "
        ' The amount to bill is the end balance with its sign flipped, so that posting it brings
        ' the balance back to zero. An end balance of -1250 gives 1250 to bill. An end balance of
        ' 300 gives -300, which is handled as a refund.
        req_sql &= " -COALESCE(SUM(CASE Journal_Date_Heure_Action < " & DateF_SQL & "   WHEN True THEN COALESCE(Journal_Mnt_Credit,0) - COALESCE(Journal_Mnt_Debit,0) ELSE 0 END), 0) AS Montant_Facture_Num, "
        req_sql &= "  Null::text AS Solde_Debut, "
        req_sql &= "  Null::text AS Solde_Fin, "
        req_sql &= "  Null::text AS Montant_Facture "
        req_sql &= " FROM TSC_Journal "
        req_sql &= "   INNER JOIN TSC_Compte ON TSC_Journal.Compte_Id = TSC_Compte.Compte_Id"
        req_sql &= "   INNER JOIN TSC_CptAffect ON TSC_Compte.Compte_Id = TSC_CptAffect.Compte_Id"
        req_sql &= vbTab & "INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        req_sql &= vbTab & "INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
        req_sql &= vbTab & "LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        req_sql &= vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        ' Keeps only students, and only accounts assigned to this billing application. The account
        ' number must start with 4, and the assignment must belong to the student's own
        ' establishment.
        req_sql &= " WHERE Hote_Elecom = " & CType(VELRELIA.Global.NatureHote.Hote, Integer)
        req_sql &= "   AND CptAffect_Application = " & CType(VELRELIA.Global.ApplicationProduitFinancier.FacturationCharlemagne, Integer)
        req_sql &= "   AND Compte_Cpt_Affect LIKE '4%' "
        req_sql &= "   AND TSC_CptAffect.Etab_Id = TSF_Hote.Etab_Id "
        'On laisse tous les mouvements ayant eu lieu avant la date de fin de la période à facturer (soit y compris le solde initial) pour pouvoir calculer chacun des soldes des élèves même s'il n'a aucune action sur la période concernée
        req_sql &= "   AND Journal_Date_Heure_Action < " & DateF_SQL
        '----La condition sur l'établissement se fait juste pour limiter le nombre de comptes à la même période, mais finalement pourrait même être retirée de la requête puisqu'on trie par la suite les soldes non nuls

        If filterHote.Checked Then
            ' When the filter is active, its clause replaces the establishment restriction.
            ' Otherwise rows are limited to the establishments returned by GetListEtab.
            req_sql &= filterHote.WhereValue
        Else
            req_sql &= " AND TSF_Hote.Etab_Id IN (" & VELRELIA.Global.Autorisation.GetListEtab() & ") "
        End If

        ' Grouping includes Compte_Id, so a student with several matching accounts gets one row
        ' per account.
        req_sql &= " GROUP BY TSF_Hote.Etab_Id, TSF_Hote.Hote_Id, HoteInfos_Identifiant, Hote_EleNom, Hote_ElePre, TSF_Division.Division_Divcod, TSF_Regime.Regime_Lib, Hote_Mode, Hote_Carte, TSC_Journal.Compte_Id "
        'Le critère sur le solde différent de 0 se fait après la restitution de résultat, pour ne pas bloquer le calcul du solde des élèves dont une case SOLDE j + 1 contient des éléments alors que la case SOLDE j est à 0 (exemple de virement direct bancaire qui n'encaisse pas, puis annule l'encaissement et ré édite un règlement espèce en dur : 1er mois le montant boublié est multiplié par 2, puis par 3,... 2ème mois le montant boublié est multiplié par 2 ,...)

        req_sql &= " ORDER BY Hote_EleNom, Hote_ElePre "

        Dim dsMontant As New DataSet
        If Not VELRELIA.Global.Variables.BDD.ExecuteSelect(req_sql, "FactureCharlemagne", dsMontant) Then
            MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If TraitementAnnule = True Then
            Exit Sub
        End If

        ' Walks the rows backwards because RemoveAt shifts the index of every row after the
        ' removed one.
        For i As Integer = dsMontant.Tables("FactureCharlemagne").Rows.Count - 1 To 0 Step -1
            Dim drMt As DataRow = dsMontant.Tables("FactureCharlemagne").Rows(i)

            ' Rows with nothing to bill are always dropped. Rows with a negative amount, that is a
            ' positive end balance, are kept only when the refund checkbox is ticked. Only kept
            ' rows get their display text filled.
            If drMt("Montant_Facture_Num") > 0 OrElse (chkInclureSoldesPositifs.Checked AndAlso drMt("Montant_Facture_Num") < 0) Then
                drMt("Solde_Debut") = Conversion.Convert.AmountToDecimal(drMt("Solde_Debut_Num"))
                drMt("Solde_Fin") = Conversion.Convert.AmountToDecimal(drMt("Solde_Fin_Num"))
                drMt("Montant_Facture") = Conversion.Convert.AmountToDecimal(drMt("Montant_Facture_Num"))
            Else
                dsMontant.Tables("FactureCharlemagne").Rows.RemoveAt(i)
            End If
        Next

        If TraitementAnnule = True Then
            Exit Sub
        End If

        grdHote.DataSource = dsMontant
        grdHote.DataBind()
        ModifGridHote()
    End Sub

    Private Sub ModifGridHote()
        Dim bdRef As Infragistics.Win.UltraWinGrid.UltraGridBand = grdHote.Bands(0)
        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn

        grdHote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

        bdRef.ColHeaderLines = 2

        'Met les libéllés des entêtes de colonnes
        Dim colEnumerator As Infragistics.Win.UltraWinGrid.ColumnEnumerator
        colEnumerator = bdRef.Columns.GetEnumerator()
        While colEnumerator.MoveNext()
            col = colEnumerator.Current

            ' Column captions come from resources, keyed by form name and column key. Every column
            ' is set read-only here, and select is reopened just below.
            col.Header.Caption = rmLibelle.GetString(Me.Name & "." & col.Key)
            col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        End While

        bdRef.Columns("select").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit

        ' Period dates go on a second header line, which is why ColHeaderLines is 2.
        bdRef.Columns("Solde_Debut").Header.Caption &= vbCrLf & tsPeriode.DateDebut.ToShortDateString
        bdRef.Columns("Solde_Fin").Header.Caption &= vbCrLf & tsPeriode.DateFin.ToShortDateString

        bdRef.Columns("select").Header.Caption = ""

        bdRef.Columns("Etab_Id").Hidden = True
        bdRef.Columns("Hote_Id").Hidden = True
        bdRef.Columns("Hote_Mode_Num").Hidden = True
        bdRef.Columns("Compte_Id").Hidden = True
        bdRef.Columns("Solde_Debut_Num").Hidden = True
        bdRef.Columns("Solde_Fin_Num").Hidden = True
        bdRef.Columns("Montant_Facture_Num").Hidden = True

        bdRef.Columns("HoteInfos_Identifiant").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        bdRef.Columns("Hote_Carte").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        bdRef.Columns("Solde_Debut").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        bdRef.Columns("Solde_Fin").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        bdRef.Columns("Montant_Facture").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        bdRef.Columns("Solde_Debut").MaskInput = "-nnnnnn.nn"
        bdRef.Columns("Solde_Fin").MaskInput = "-nnnnnn.nn"
        bdRef.Columns("Montant_Facture").MaskInput = "-nnnnnn.nn"

        bdRef.Columns("Select").MinWidth = 30
        bdRef.Columns("Select").MaxWidth = 30

        bdRef.Columns("HoteInfos_Identifiant").Width = 90
        bdRef.Columns("Hote_EleNom").Width = 110
        bdRef.Columns("Hote_ElePre").Width = 110
        bdRef.Columns("Division_Divcod").Width = 90
        bdRef.Columns("Regime_Lib").Width = 90
        bdRef.Columns("Hote_Mode").Width = 90
        bdRef.Columns("Hote_Carte").Width = 50
        bdRef.Columns("Solde_Debut").Width = 90
        bdRef.Columns("Solde_Fin").Width = 90
        bdRef.Columns("Montant_Facture").Width = 90

        'Colonne sélection
        bdRef.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        bdRef.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended


        grdHote.SetSelectColonne("Select")
    End Sub

    '----Règle le pb d'annulation de la requete
    Private Sub AnnulationSelectSolde()
        InitGridHote()

        grdHote.ProgressBar.Visible = False
    End Sub

    Private Sub GenererFacturationCharlemagne()
        Dim montantFacturationTotal As Double = 0
        Dim montantRemboursementTotal As Double = 0

        Dim exportSucces As Boolean = False 'On initialise à non réussie car si on a une erreur, fichier de config pas trouvé ou autre, alors l'export s'est mal passé
        Dim rollbackTransactionEchec As Boolean = False

        ' Begins with the period and the totals. The success or failure prefix is added once the
        ' outcome is known, and any error text is appended in the Catch.
        Dim msgEvenSynchro As [String] = " vers Charlemagne sur la période du " & tsPeriode.DateDebut.ToShortDateString & " au " & tsPeriode.DateFin.ToShortDateString

        If Double.TryParse(txtMontantFactureTotal.Text, montantFacturationTotal) AndAlso montantFacturationTotal <> 0 Then
            msgEvenSynchro &= " d'un montant total de facturation de " & txtMontantFactureTotal.Text & " " & Environnement.Environnement.GetCurrencySymbol()
        End If
        If Double.TryParse(txtMontantRemboursementTotal.Text, montantRemboursementTotal) AndAlso montantRemboursementTotal <> 0 Then
            msgEvenSynchro &= " et d'un montant total de remboursement de " & txtMontantRemboursementTotal.Text & " " & Environnement.Environnement.GetCurrencySymbol()
        End If
        If montantFacturationTotal <> 0 AndAlso montantRemboursementTotal <> 0 Then
            msgEvenSynchro &= " soit un MONTANT GLOBAL de " & montantFacturationTotal + montantRemboursementTotal & " " & Environnement.Environnement.GetCurrencySymbol()
        End If
        msgEvenSynchro &= " réparti entre " & grdHote.NbSelect & " élève" & IIf(grdHote.NbSelect > 1, "s.", ".") & vbCrLf

        rollbackTransactionEchec = False
        'Connection à la base
        If Not VELRELIA.Global.Variables.BDD.Open() Then
            MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf Not VELRELIA.Global.Variables.BDD.BeginTransaction(False) Then
            MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Set only once the transaction is open, so a failed Open or BeginTransaction never
            ' leads to a rollback call.
            rollbackTransactionEchec = True

            Try
                Dim contenuFichierTxt As [String] = ""

                Dim idComptePaiement As Integer = configCharlemagne.ConfigCharlemagne_ExportComptePaiement_Id
                ' Entries are dated 23:59:59 on the last day so they fall inside the period as the
                ' query computes it. The balance at the end of the period then comes out as zero.
                Dim dateEncaissement As Date = New Date(tsPeriode.DateFin.Year, tsPeriode.DateFin.Month, tsPeriode.DateFin.Day, 23, 59, 59)
                Dim detailVente As [String] = "Facturation Charlemagne : " & tsPeriode.DateDebut.ToShortDateString & " - " & tsPeriode.DateFin.ToShortDateString

                Dim encaissDetail As New VELRELIA.Global.Journal.DetailEncaiss()
                encaissDetail.Etab_Payeur = ""
                encaissDetail.Lieu_Compens = ""
                encaissDetail.Num_Cheque = ""
                encaissDetail.Nom_Tireur = ""
                encaissDetail.Detail_Vente = detailVente
                encaissDetail.Date_Heure = dateEncaissement

                Dim lig As Infragistics.Win.UltraWinGrid.UltraGridRow
                Dim le_grid_enumerator As Infragistics.Win.UltraWinGrid.RowEnumerator
                le_grid_enumerator = grdHote.Rows.GetEnumerator()
                While le_grid_enumerator.MoveNext()
                    lig = le_grid_enumerator.Current

                    If CType(lig.Cells("select").Value, Boolean) = True Then
                        ' SelectListeHote has already removed zero amounts, so this splits the
                        ' rows in two. Positive amounts become an encashment, and negative ones a
                        ' refund of the absolute value.
                        If lig.Cells("Montant_Facture_Num").Value > 0 Then
                            Dim tabEncaiss As New ArrayList

                            Dim creditDetail As New VELRELIA.Global.Journal.DetailCredit()
                            creditDetail.Compte_Credit_Id = CType(lig.Cells("Compte_Id").Value, Integer)
                            creditDetail.Mnt_Credit = CType(lig.Cells("Montant_Facture_Num").Value, Integer)
                            ' The end balance of the period is passed as the balance before this
                            ' credit.
                            creditDetail.Solde_Avant = CType(lig.Cells("Solde_Fin_Num").Value, Integer)
                            creditDetail.Hote_Id = CType(lig.Cells("Hote_Id").Value, Integer)
                            tabEncaiss.Add(creditDetail)

                            If Not VELRELIA.Global.Journal.InsertEncaiss(tabEncaiss, encaissDetail, idComptePaiement, creditDetail.Mnt_Credit, VELRELIA.Global.Journal.TypeEncaiss.Encaissement, creditDetail.Hote_Id, -1, -1, -1, False) Then
                                Throw New Exception("Erreur lors de l'ajout de l'encaissement pour " & lig.Cells("Hote_Elenom").Value & " " & lig.Cells("Hote_Elepre").Value & " (de " & Conversion.Convert.AmountToDecimal(creditDetail.Mnt_Credit) & " " & Environnement.Environnement.GetCurrencySymbol() & ")")
                            End If
                        Else
                            ' Refund rows have a negative Montant_Facture_Num, so this value is
                            ' positive.
                            Dim montantRemboursement As Integer = -lig.Cells("Montant_Facture_Num").Value 'On stocke dans une variable pour ne pas multiplier par -1 à chaque fois dans les critères
                            If VELRELIA.Global.Journal.InsertRemboursementSimple(CType(lig.Cells("Hote_Id").Value, Integer), montantRemboursement, CType(lig.Cells("Hote_Mode_Num").Value, Integer), detailVente, dateEncaissement, CType(lig.Cells("Compte_Id").Value, Integer), idComptePaiement) < 1 Then
                                Throw New Exception("Erreur lors de l'ajout du remboursement pour " & lig.Cells("Hote_Elenom").Value & " " & lig.Cells("Hote_Elepre").Value & " (de " & Conversion.Convert.AmountToDecimal(montantRemboursement) & " " & Environnement.Environnement.GetCurrencySymbol() & ")")
                            End If
                        End If

                        ' Writes one tab-separated line per ticked student: identifier, period
                        ' start and end as yyyyMMdd, a sign of 1 or -1, then the amount text. The
                        ' minus is stripped from the amount because the sign has its own column.
                        ' An amount shown as minus 20 is written as -1 followed by 20.
                        contenuFichierTxt &= lig.Cells("HoteInfos_Identifiant").Value & vbTab & tsPeriode.DateDebut.ToString("yyyyMMdd") & vbTab & tsPeriode.DateFin.ToString("yyyyMMdd") & vbTab & IIf(lig.Cells("Montant_Facture_Num").Value >= 0, 1, -1) & vbTab & lig.Cells("Montant_Facture").Value.ToString.Replace("-", "") & vbCrLf
                    End If
                End While

                '---------------
                'Sauvegarde la date du dernier export pour vérif de doublon à chaque essai
                '---------------
                If Not configCharlemagne.UpdateDateDernierExport() Then
                    Throw New Exception("Erreur lors de la validation de la date du dernier export réussi.")
                End If

                '---------------
                'Ecriture du fichier sur disque (avec le contenu Charlemagne)
                '---------------
                Try
                    'on vérifie que le dossier existe, sinon on le crée
                    If Not System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(configCharlemagne.ConfigCharlemagne_ExportFichierTxt)) Then
                        ' Creates the target folder when it is missing, so a new export path does
                        ' not fail on the first write.
                        System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(configCharlemagne.ConfigCharlemagne_ExportFichierTxt))
                    End If

                    System.IO.File.WriteAllText(configCharlemagne.ConfigCharlemagne_ExportFichierTxt, contenuFichierTxt)
                Catch ex As Exception 'System.IO.IOException / System.UnauthorizedAccessException / System.Exception
                    'Impossible d'écrire dans le fichier texte
                    Throw New Exception("Erreur lors de la création du fichier '" & configCharlemagne.ConfigCharlemagne_ExportFichierTxt & "'." & vbCrLf & vbCrLf & "Détail :" & ex.Message)
                End Try


                'Validation de la transaction en cours
                If Not VELRELIA.Global.Variables.BDD.CommitTransaction(False) Then
                    Throw New Exception(VELRELIA.Global.Variables.BDD.ErrorMessage)
                End If

                ' Cleared right after the commit so that the rollback block below is skipped once
                ' the transaction is committed.
                rollbackTransactionEchec = False

                'Déconnection de la base
                If Not VELRELIA.Global.Variables.BDD.Close() Then
                    Throw New Exception(VELRELIA.Global.Variables.BDD.ErrorMessage)
                End If

                ' Emptying the grid after a successful export keeps Exporter disabled until a new
                ' Visualiser. The same rows are not posted twice from this screen.
                InitGridHote()
                ActualiserConfigCharlemagne()

                MessageBox.Show("Facturation vers Charlemagne réalisée avec succès." & vbCrLf & vbCrLf & "Le fichier '" & configCharlemagne.ConfigCharlemagne_ExportFichierTxt & "' a été correctement généré et peut maintenant être importé par Charlemagne.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

                exportSucces = True
            Catch ex As Exception 'System.IO.IOException / System.UnauthorizedAccessException / System.Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                msgEvenSynchro &= vbCrLf & "(Détail :" & ex.Message & ")"
            End Try
        End If

        'Annulation de la transaction en cours
        If rollbackTransactionEchec Then
            If Not VELRELIA.Global.Variables.BDD.RollbackTransaction(False) Then
                MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            'Déconnection de la base
            If Not VELRELIA.Global.Variables.BDD.Close() Then
                MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If

        If exportSucces = True Then
            msgEvenSynchro = "Exportation réussie" & msgEvenSynchro
        Else
            msgEvenSynchro = "Echec lors de l'exportation" & msgEvenSynchro
        End If

        'Ecriture d'un évènement de synchro (acte, réussite, libellé, date)
        Try
            VELRELIA.Global.Evenement.SetEvenSynchro(VELRELIA.Global.Acte.Exportation_Charlemagne, exportSucces, msgEvenSynchro, Now)
        Catch
        End Try
    End Sub
End Class
