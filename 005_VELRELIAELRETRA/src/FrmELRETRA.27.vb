' Builds the data for the enforceable-statement report on contentious claims, moves claim balances
' from one account to another through journal entries, and loads, checks and saves the global and
' per-establishment configuration tabs. Edition_EtatExecutoire fills header values into the
' caller's hashtable and returns the list of claims still owing money. The configuration loaders
' read the database into checkboxes and combos, and UpdateGlobal writes the checkboxes back to the
' single row Config_Id = 1. When a database call fails, its message is shown in a message box and
' the method returns Nothing or False.
Imports VELRELIA.Global
Imports VELRELIA.Editions
Imports VELRELIA.Affichage.Affichage

Partial Public Class frmELRETRA
    Inherits VELRELIA.Forms.FormTS

#Region " Windows Form Designer generated code "

#End Region


    ''' <summary>
    ''' Runs two queries in sequence. The first fills the header entries of htab from the
    ''' establishment tables. The second returns the contentious claims whose balance on the
    ''' contentious account is still a debt. Hashtable.Add throws on an existing key, so htab must
    ''' not already hold the five header keys. Returns Nothing on a query error or when
    ''' TraitementAnnule is set between the two queries.
    ''' </summary>
    Private Function Edition_EtatExecutoire(ByRef sTitreEdition As String, ByRef htab As Hashtable) As DataSet
        Dim oDs As New DataSet
        Dim sValCreancePeriode As String
        Dim sRequeteSelect As String
        Dim sOrdre As String = "ASC"

        sRequeteSelect = "  SELECT EtabInfos_Academie, EtabInfos_Departement, EtabInfos_Ville, EtabRib_Ordonat, EtabRib_Comptable "
        sRequeteSelect &= " FROM TSF_Etab"
        sRequeteSelect &= "   INNER JOIN TSF_EtabInfos ON TSF_EtabInfos.EtabInfos_Id = TSF_Etab.EtabInfos_Id "
        sRequeteSelect &= "   INNER JOIN TSC_EtabRib ON TSC_EtabRib.Etab_Id = TSF_Etab.Etab_Id "
        ' A positive value in the establishment combo restricts the query to that establishment.
        ' Otherwise every establishment in Autorisation.GetListEtab is read, and only the first
        ' row returned feeds the header.
        If cboEditionContentieuxEtab.Value IsNot Nothing AndAlso cboEditionContentieuxEtab.Value > 0 Then
            sRequeteSelect &= " WHERE TSF_Etab.Etab_Id = " & cboEditionContentieuxEtab.Value
        Else
            sRequeteSelect &= " WHERE TSF_Etab.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If

        If Not Variables.BDD.ExecuteSelect(sRequeteSelect, "EtatExecutoireEntete", oDs) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If
        If oDs.Tables(0).Rows.Count > 0 Then
            ' A NULL column becomes an empty string. IIf evaluates both branches, which is
            ' harmless here because reading a DBNull item does not throw.
            htab.Add("sAcademie", IIf(IsDBNull(oDs.Tables(0).Rows(0).Item("EtabInfos_Academie")), "", oDs.Tables(0).Rows(0).Item("EtabInfos_Academie")))
            htab.Add("sDepartement", IIf(IsDBNull(oDs.Tables(0).Rows(0).Item("EtabInfos_Departement")), "", oDs.Tables(0).Rows(0).Item("EtabInfos_Departement")))
            htab.Add("sVille", IIf(IsDBNull(oDs.Tables(0).Rows(0).Item("EtabInfos_Ville")), "", oDs.Tables(0).Rows(0).Item("EtabInfos_Ville")))
            htab.Add("sAgentComptable", IIf(IsDBNull(oDs.Tables(0).Rows(0).Item("EtabRib_Comptable")), "", oDs.Tables(0).Rows(0).Item("EtabRib_Comptable")))
            htab.Add("sOrdonnateur", IIf(IsDBNull(oDs.Tables(0).Rows(0).Item("EtabRib_Ordonat")), "", oDs.Tables(0).Rows(0).Item("EtabRib_Ordonat")))
        End If
        ' Checked after the header query so that a cancellation stops before the heavier claim
        ' query, with the same Nothing result as an error.
        If TraitementAnnule Then Return Nothing
        ' Récupération des creances contentieux
        oDs = Nothing
        sRequeteSelect = "  SELECT C.Creance_Id, C.Creance_Lib, EtabInfos_Num_Etab, TSF_Hote.Hote_Id, "
        sRequeteSelect &= "   (TSF_Hote.Hote_EleNom || ' ' || TSF_Hote.Hote_ElePre) AS Hote_Eleve, R.Regime_Lib, D.Division_Divcod, TSF_Hote.Hote_Carte,"
        sRequeteSelect &= "   (HI.HoteInfos_EreNom || ' ' || HI.HoteInfos_ErePre) AS Hote_Responsable, "
        sRequeteSelect &= "   HI.HoteInfos_EreAdr1, HI.HoteInfos_EreAdr2, HI.HoteInfos_EreCld, HI.HoteInfos_Erelcom,"
        sRequeteSelect &= "   (AnneeCivile_Lib || ' : ' || TSC_Periode.Periode_Lib) As Periode_Lib,"
        ' Amounts are stored in hundredths. The sum of credit minus debit is negated and divided
        ' by 100. Example: debits of 12500 and credits of 2500 give a sum of -10000, so
        ' Solde_Creance is 100.0.
        sRequeteSelect &= "   - SUM( COALESCE(J.Journal_Mnt_Credit,0) - COALESCE(J.Journal_Mnt_Debit,0) )::float8 / 100 AS Solde_Creance"
        sRequeteSelect &= " FROM ELRETRA_Creance AS C"
        sRequeteSelect &= "   INNER JOIN TSC_Periode ON TSC_Periode.Periode_Id = C.Periode_Id"
        sRequeteSelect &= vbTab & "  INNER JOIN TSC_AnneeCivile ON TSC_Periode.AnneeCivile_Id = TSC_AnneeCivile.AnneeCivile_Id"
        sRequeteSelect &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = C.Hote_Id"
        sRequeteSelect &= "   INNER JOIN TSF_HoteInfos AS HI ON HI.HoteInfos_Id = TSF_Hote.HoteInfos_Id"
        sRequeteSelect &= "   INNER JOIN TSF_Division AS D ON D.Division_Id = TSF_Hote.Division_Id"
        sRequeteSelect &= "   INNER JOIN TSF_Regime AS R ON R.Regime_Id = TSF_Hote.Regime_Id"
        sRequeteSelect &= "   INNER JOIN TSC_JournalCreance AS JC ON JC.Creance_Id = C.Creance_Id"
        sRequeteSelect &= "   INNER JOIN TSC_Journal AS J ON J.Journal_Id = JC.Journal_Id"
        sRequeteSelect &= "   INNER JOIN TSC_Compte AS Cpt ON Cpt.Compte_Id = J.Compte_Id"
        sRequeteSelect &= "   INNER JOIN ELRETRA_EtabConfig AS EC ON EC.Etab_Id = C.Etab_Id"
        sRequeteSelect &= "   INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = C.Etab_Id "
        sRequeteSelect &= "   INNER JOIN TSF_EtabInfos AS EI ON EI.EtabInfos_Id = TSF_Etab.EtabInfos_Id "
        ' Only claims flagged as contentious count. Only journal lines posted on the
        ' establishment's configured contentious account are summed, so postings on other accounts
        ' do not affect the balance.
        sRequeteSelect &= " WHERE C.Creance_Contentieux = True"
        sRequeteSelect &= "   AND (Cpt.Compte_Id = EC.EtabConfig_CompteContentieux) "

        ' période
        sValCreancePeriode = grdEditionContentieuxPeriode.Valeur
        ' Valeur is placed inside the IN list as a comma-separated set of Periode_Id values. An
        ' empty string leaves all periods included.
        If sValCreancePeriode <> "" Then
            sRequeteSelect &= " AND C.Periode_Id In (" & sValCreancePeriode & ")"
        End If

        ' WhereValue is appended as is, so it has to start with its own AND to follow the existing
        ' conditions.
        If filterEditionEtatExecutoire.Checked Then
            sRequeteSelect &= filterEditionEtatExecutoire.WhereValue
        End If

        ' Uses the same establishment rule as the header query, so the header and the claim list
        ' cover the same establishments.
        If cboEditionContentieuxEtab.Value IsNot Nothing AndAlso cboEditionContentieuxEtab.Value > 0 Then
            sRequeteSelect &= " AND C.Etab_Id = " & cboEditionContentieuxEtab.Value
        Else
            sRequeteSelect &= " AND C.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If
        ' The grouping lists the raw name columns behind the concatenated aliases. Every
        ' non-aggregated column in the SELECT must appear here, so adding a selected column means
        ' adding it to this list as well.
        sRequeteSelect &= " GROUP BY C.Creance_Id, C.Creance_Lib, EtabInfos_Num_Etab, TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, R.Regime_Lib, D.Division_Divcod, TSF_Hote.Hote_Carte,"
        sRequeteSelect &= "   HI.HoteInfos_EreNom, HI.HoteInfos_ErePre, HI.HoteInfos_EreAdr1, HI.HoteInfos_EreAdr2, HI.HoteInfos_EreCld, HI.HoteInfos_Erelcom,"
        sRequeteSelect &= "   AnneeCivile_Lib, TSC_Periode.Periode_Lib "
        ' Keeps only groups where debits exceed credits. This makes every returned Solde_Creance
        ' strictly positive, and settled or overpaid claims are left out.
        sRequeteSelect &= " HAVING SUM( COALESCE(J.Journal_Mnt_Credit,0) - COALESCE(J.Journal_Mnt_Debit,0) ) < 0 "
        ' When sorting by division, only the division code takes the chosen direction, and pupils
        ' inside a division stay in ascending name order. When sorting by name, both name parts
        ' take the direction. Hote_Id always breaks ties in ascending order.
        If triEditionEtatExecutoire.Ordre = OrdreTri.Decroissant Then sOrdre = "DESC"
        If triEditionEtatExecutoire.DataValue = Tri.Division Then
            sRequeteSelect &= " ORDER BY Division_Divcod " & sOrdre & ", TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, Hote_Id"
        Else
            sRequeteSelect &= " ORDER BY TSF_Hote.Hote_EleNom " & sOrdre & ", TSF_Hote.Hote_ElePre " & sOrdre & ", Hote_Id"
        End If
        If Not Variables.BDD.ExecuteSelect(sRequeteSelect, "EtatExecutoire", oDs) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If
        Return oDs
    End Function

    ''' <summary>
    ''' Sets the selected sub-tab's Tag to True and applies the access right for the configuration
    ''' tab. It then dispatches on the sub-tab key to its loader. An unknown key loads nothing, and
    ''' ModeControlConfiguration(False) runs in every case.
    ''' </summary>
    Private Sub ChargeTabConfiguration()
        tabConfiguration.SelectedTab.Tag = True
        Autorisation.AccesTab(Droit.Configuration_ELRETRA, tabELRETRA.Tabs("Configuration"))
        Select Case tabConfiguration.SelectedTab.Key
            Case "Global" : ChargeTabPageConfigurationGlobal()
            Case "Etab" : ChargeTabPageConfigurationEtab()
            Case "Source_TypeAvance" : ChargeTabPageConfigurationSource_TypeAvance()
        End Select
        ModeControlConfiguration(False)
    End Sub

    ''' <summary>
    ''' Déplace les dus ou avoirs des créances d'un compte à un autre.
    ''' </summary>
    ''' <param name="_OldCompte_Id">Ancien Compte_Id</param>
    ''' <param name="_NewCompte_Id">Nouveau Compte_Id</param>
    ''' <param name="_Detail">Motif de la modification (pour le journal)</param>
    ''' <param name="_Etab_Id">(Facultatif) Permet de n'opérer que sur un établissement</param>
    Private Function ModifLiaisonCompteELRETRA(ByVal _OldCompte_Id As Integer, ByVal _NewCompte_Id As Integer, ByVal _Detail As String, Optional ByVal _Etab_Id As Integer = 0) As Boolean

        'Récupération des soldes des créances
        Dim oDs As New DataSet
        ' Sums each claim's lines on the old account per pupil, mode and claim, in hundredths, as
        ' an integer. The mode comes from the journal line, or from the claim's Hote_Mode when the
        ' line has none. The same COALESCE expression is repeated in the GROUP BY so the grouping
        ' matches the selected column.
        Dim sRequeteSelect As String = " SELECT TSC_Journal.Hote_Id, COALESCE(TSC_Journal.Journal_Mode, ELRETRA_Creance.Hote_Mode) AS Journal_Mode, " & _
            " TSC_JournalCreance.Creance_Id, " & _
            " SUM( COALESCE(Journal_Mnt_Credit,0) - COALESCE(Journal_Mnt_Debit,0) )::integer AS Solde " & _
            " FROM TSC_Journal " & _
            "   INNER JOIN TSC_JournalCreance ON TSC_Journal.Journal_Id = TSC_JournalCreance.Journal_Id " & _
            "   INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = TSC_JournalCreance.Creance_Id " & _
            " WHERE TSC_Journal.Hote_Id Is Not Null " & _
            "   AND TSC_Journal.Compte_Id = " & _OldCompte_Id & _
            "   AND TSC_JournalCreance.Creance_Id Is Not Null "
        ' A value of 0 (the default) means claims of every establishment are moved.
        If _Etab_Id <> 0 Then sRequeteSelect &= " AND ELRETRA_Creance.Etab_Id = " & _Etab_Id
        sRequeteSelect &= " GROUP BY TSC_Journal.Hote_Id, COALESCE(TSC_Journal.Journal_Mode, ELRETRA_Creance.Hote_Mode), TSC_JournalCreance.Creance_Id "
        If Not Variables.BDD.ExecuteSelect(sRequeteSelect, "SoldeAncienCompteCreance", oDs) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Dim oDr As DataRow
        For Each oDr In oDs.Tables(0).Rows
            ' Claims already at zero on the old account get no entries.
            If oDr("Solde") <> 0 Then

                'On annule le solde de la créance en 2 journées
                'Une journée sur l'ancienne créance, une autre journée sur la nouvelle (au besoin sur la même / selon le signe du solde)
                Dim iCreditLigne As Integer
                Dim iDebitLigne As Integer
                Dim iSoldePositif As Integer
                ' The sign decides the direction, and the amount is always positive. Example: a
                ' Solde of 3000 (credit surplus) gives a debit of 3000 on the old account and a
                ' credit of 3000 on the new one. A Solde of -3000 gives a debit of 3000 on the new
                ' account and a credit of 3000 on the old one. Either way the old account ends at
                ' zero and the new account carries the former balance.
                If oDr("Solde") > 0 Then
                    iDebitLigne = _OldCompte_Id
                    iCreditLigne = _NewCompte_Id
                    iSoldePositif = oDr("Solde")
                Else
                    iDebitLigne = _NewCompte_Id
                    iCreditLigne = _OldCompte_Id
                    iSoldePositif = -oDr("Solde")
                End If

                'Récupération d'un nouveau & unique Journal_Piece
                Dim oDsNext As New DataSet
                Dim oDsJournal As New DataSet
                ' One piece number is drawn per claim and shared by its four journal lines, which
                ' ties them together as one operation.
                If Not Variables.BDD.ExecuteStoredProcedure("SELECT NextValeur('Journal_Piece')", oDsNext, False) Then
                    msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
                Dim iPiece As Integer = oDsNext.Tables(0).Rows(0).Item(0)

                'Débit ancienne créance
                Dim iRetour As Integer
                Dim dDate As Date
                ' A single timestamp is taken once so that the four lines carry the same date.
                dDate = Now
                ' Each insert returns the new journal line id, and a value below 1 is treated as
                ' failure. Only the first debit and the last credit name an account (iDebitLigne,
                ' iCreditLigne). The middle pair passes 0. Every line is then linked to the same
                ' claim through InsertJournalCreance.
                iRetour = Journal.InsertDebitJournal(oDr("Hote_Id"), iPiece, iSoldePositif, oDr("Journal_Mode"), Acte.ELRETRA_Ajustement, _Detail, dDate, iDebitLigne, 31683, 0)
                If iRetour < 1 Then Return False
                If VELRELIA.Global.ELRETRA.InsertJournalCreance(iRetour, oDr("Creance_Id"), 0, 0) < 1 Then Return False

                'Crédit ancienne créance
                iRetour = Journal.InsertCreditJournal(oDr("Hote_Id"), iPiece, iSoldePositif, oDr("Journal_Mode"), Acte.ELRETRA_Ajustement, _Detail, dDate, 0, 31683, 0)
                If iRetour < 1 Then Return False
                If VELRELIA.Global.ELRETRA.InsertJournalCreance(iRetour, oDr("Creance_Id"), 0, 0) < 1 Then Return False

                'Débit nouvelle créance
                iRetour = Journal.InsertDebitJournal(oDr("Hote_Id"), iPiece, iSoldePositif, oDr("Journal_Mode"), Acte.ELRETRA_Ajustement, _Detail, dDate, 0, 31683, 0)
                If iRetour < 1 Then Return False
                If VELRELIA.Global.ELRETRA.InsertJournalCreance(iRetour, oDr("Creance_Id"), 0, 0) < 1 Then Return False

                'Crédit nouvelle créance
                iRetour = Journal.InsertCreditJournal(oDr("Hote_Id"), iPiece, iSoldePositif, oDr("Journal_Mode"), Acte.ELRETRA_Ajustement, _Detail, dDate, iCreditLigne, 31683, 0)
                If iRetour < 1 Then Return False
                If VELRELIA.Global.ELRETRA.InsertJournalCreance(iRetour, oDr("Creance_Id"), 0, 0) < 1 Then Return False

            End If
        Next

        ' Reached once every row has been processed. It is also reached when the old account has
        ' no claim lines at all.
        Return True
    End Function

#Region " *** Configuration *** "

    ''' <summary>
    ''' Applies the configuration right to the global tab's buttons before reloading the values, so
    ''' the buttons reflect the user's rights whatever the data.
    ''' </summary>
    Private Sub ChargeTabPageConfigurationGlobal()
        BoutonsGlobal.AccesBoutons(Droit.Configuration_ELRETRA)
        SelectGlobal()
    End Sub

    ''' <summary>
    ''' Reads the single configuration row with Config_Id = 1 into the four checkboxes. When that
    ''' row is missing, the defaults are shown instead: BourseAvantRP and UseSubventionTaux ticked,
    ''' the other two unticked. The wait cursor is restored on both the error and success paths.
    ''' </summary>
    Private Sub SelectGlobal()
        Dim oDs As New DataSet
        Dim sRequeteSelect As String
        Cursor.Current = Curseur(Curseurs.Attente)
        sRequeteSelect = "  SELECT Config_Id, Config_BourseAvantRP, Config_UseSubventionTaux, Config_UseSubventionVar, Config_UseForfaitBareme "
        sRequeteSelect &= " FROM ELRETRA_Config "
        sRequeteSelect &= " WHERE Config_Id = 1 "
        If Not Variables.BDD.ExecuteSelect(sRequeteSelect, "Config", oDs) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If oDs.Tables(0).Rows.Count > 0 Then
                chkBourseAvantRP.Checked = oDs.Tables(0).Rows(0).Item("Config_BourseAvantRP")
                chkUseSubventionTaux.Checked = oDs.Tables(0).Rows(0).Item("Config_UseSubventionTaux")
                chkUseSubventionVar.Checked = oDs.Tables(0).Rows(0).Item("Config_UseSubventionVar")
                chkUseForfaitBareme.Checked = oDs.Tables(0).Rows(0).Item("Config_UseForfaitBareme")

            Else
                chkBourseAvantRP.Checked = True
                chkUseSubventionTaux.Checked = True
                chkUseSubventionVar.Checked = False
                chkUseForfaitBareme.Checked = False

            End If
        End If
        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Each Boolean is concatenated as the text True or False, which the SQL reads as a boolean
    ''' literal. On success the shared configuration is reloaded through ChargerConfigGlobale and
    ''' the form rereads the row, so the screen shows what was stored. The function result defaults
    ''' to False and becomes True only on that path.
    ''' </summary>
    Private Function UpdateGlobal() As Boolean

        UpdateGlobal = False
        Cursor.Current = Curseur(Curseurs.Attente)

        Dim sRequeteUpdate As String = "  UPDATE ELRETRA_Config "
        sRequeteUpdate &= " SET "
        sRequeteUpdate &= " Config_BourseAvantRP = " & chkBourseAvantRP.Checked
        sRequeteUpdate &= ",Config_UseSubventionTaux = " & chkUseSubventionTaux.Checked
        sRequeteUpdate &= ",Config_UseSubventionVar = " & chkUseSubventionVar.Checked
        sRequeteUpdate &= ",Config_UseForfaitBareme = " & chkUseForfaitBareme.Checked
        sRequeteUpdate &= " WHERE Config_Id = 1"
        If Not Variables.BDD.ExecuteUpdate(sRequeteUpdate) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            VELRELIA.Global.ELRETRA.ChargerConfigGlobale()
            SelectGlobal()
            UpdateGlobal = True
        End If

        Cursor.Current = Curseur(Curseurs.Normal)
    End Function

    ''' <summary>
    ''' Refuses to untick an option while records depending on it exist. Each check reads into a
    ''' differently named table of the same DataSet and looks that table up by name. The first
    ''' failing check focuses its checkbox, sets the ErrorProvider message and returns False. The
    ''' earlier error marks are cleared on entry.
    ''' </summary>
    Private Function IsSaisieValideGlobal() As Boolean
        Dim oDs As New DataSet
        Dim sRequeteSelect As String

        ErrorProvider.Clear()

        'Si décochage d'utilisation des aides à taux : vérification qu'aucune aide n'est définie
        If Not chkUseSubventionTaux.Checked Then
            ' Here rate-based aids are the attribution rows with SubventionAttrib_Num below 5.
            sRequeteSelect = "  SELECT SubventionAttrib_Id "
            sRequeteSelect &= " FROM ELRETRA_SubventionAttrib "
            sRequeteSelect &= " WHERE SubventionAttrib_Num < 5 "
            If Not Variables.BDD.ExecuteSelect(sRequeteSelect, "UseSubventionTaux", oDs) Then
                msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            If oDs.Tables("UseSubventionTaux").Rows.Count > 0 Then
                chkUseSubventionTaux.Focus()
                ErrorProvider.SetIconAlignment(chkUseSubventionTaux, ErrorIconAlignment.MiddleLeft)
                ErrorProvider.SetError(chkUseSubventionTaux, "Des aides à taux ont déjà été attribuées. Vous ne pouvez plus décocher cette option.")
                Return False
            End If
        End If

        'Si décochage d'utilisation des aides variables : vérification qu'aucune aide n'est définie
        If Not chkUseSubventionVar.Checked Then
            sRequeteSelect = "  SELECT SubventionVar_Id "
            sRequeteSelect &= " FROM ELRETRA_SubventionVar "
            If Not Variables.BDD.ExecuteSelect(sRequeteSelect, "UseSubventionVar", oDs) Then
                msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            If oDs.Tables("UseSubventionVar").Rows.Count > 0 Then
                chkUseSubventionVar.Focus()
                ErrorProvider.SetIconAlignment(chkUseSubventionVar, ErrorIconAlignment.MiddleLeft)
                ErrorProvider.SetError(chkUseSubventionVar, "Des aides variables ont déjà été définies. Vous ne pouvez plus décocher cette option.")
                Return False
            End If
        End If

        'Si décochage d'utilisation des forfaits à barème : vérification qu'aucun forfait à barème n'est défini
        If Not chkUseForfaitBareme.Checked Then
            ' Only packages flagged Forfait_Avec_Bareme block unticking. Packages without a scale
            ' do not count.
            sRequeteSelect = "  SELECT Forfait_Id "
            sRequeteSelect &= " FROM ELRETRA_Forfait "
            sRequeteSelect &= " WHERE Forfait_Avec_Bareme = True "
            If Not Variables.BDD.ExecuteSelect(sRequeteSelect, "UseForfaitBareme", oDs) Then
                msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            If oDs.Tables("UseForfaitBareme").Rows.Count > 0 Then
                chkUseForfaitBareme.Focus()
                ErrorProvider.SetIconAlignment(chkUseForfaitBareme, ErrorIconAlignment.MiddleLeft)
                ErrorProvider.SetError(chkUseForfaitBareme, "Des forfaits à barème ont déjà été définis. Vous ne pouvez plus décocher cette option.")
                Return False
            End If
        End If

        'Si usage des forfaits à barème, vérifier que l'usage des aides variables est activé (doit l'être)
        If Not chkUseSubventionVar.Checked AndAlso chkUseForfaitBareme.Checked Then
            chkUseSubventionVar.Focus()
            ErrorProvider.SetIconAlignment(chkUseSubventionVar, ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(chkUseSubventionVar, "Il n'est pas possible d'utiliser les forfaits à barème sans activer les aides variables.")
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' The import button is hidden when Variables.ListEtabConfig holds exactly one establishment
    ''' configuration. The account and source lists are filled before the establishment combo is
    ''' initialised, and that combo's value then drives the load.
    ''' </summary>
    Private Sub ChargeTabPageConfigurationEtab()
        BoutonsEtabConfig.AccesBoutons(Droit.Configuration_ELRETRA)
        cmdImporter.Visible = Not (Variables.ListEtabConfig.Count = 1)
        InitCombosEtabConfig()
        cboEtabConfig.Init()
        SelectEtabConfig(cboEtabConfig.Value)
    End Sub

    Private Sub InitCombosEtabConfig()
        ' Each call fills one combo from its matching list, covering the grant source, the advance
        ' type and the four account choices.
        RempliCombo(ListSource, cboSourceBourse)
        RempliCombo(ListTypeAvance, cboTypeAvanceRappelsEncaiss)
        RempliCombo(ListCompteHebergement, cboCompteHebergement)
        RempliCombo(ListCompteCreance, cboCompteCreance)
        RempliCombo(ListCompteCreancePassee, cboCompteCreancePassee)
        RempliCombo(ListCompteContentieux, cboCompteContentieux)
    End Sub

    ''' <summary>
    ''' Loads the configuration row of one establishment into the six combos. Missing configuration
    ''' clears every combo. The four Compte_* fields are then set from the combo values on a
    ''' successful query only. After a query error they keep their previous values.
    ''' </summary>
    Private Sub SelectEtabConfig(ByVal Etab_Id As Integer)
        Dim oDs As New DataSet
        Dim sRequeteSelect As String
        Cursor.Current = Curseur(Curseurs.Attente)

        sRequeteSelect = "  SELECT EtabConfig_Id, EtabConfig_CompteHebergement, EtabConfig_CompteCreance, EtabConfig_CompteCreancePassee, EtabConfig_CompteContentieux, "
        sRequeteSelect &= " EtabConfig_SourceBourse, EtabConfig_TypeAvanceRappelEncaiss "
        sRequeteSelect &= " FROM ELRETRA_EtabConfig "
        sRequeteSelect &= " WHERE Etab_Id =  " & Etab_Id

        If Not Variables.BDD.ExecuteSelect(sRequeteSelect, "EtabConfig", oDs) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If oDs.Tables(0).Rows.Count > 0 Then
                cboCompteHebergement.Value = oDs.Tables(0).Rows(0).Item("EtabConfig_CompteHebergement")
                cboCompteCreance.Value = oDs.Tables(0).Rows(0).Item("EtabConfig_CompteCreance")
                cboCompteCreancePassee.Value = oDs.Tables(0).Rows(0).Item("EtabConfig_CompteCreancePassee")
                cboCompteContentieux.Value = oDs.Tables(0).Rows(0).Item("EtabConfig_CompteContentieux")
                cboSourceBourse.Value = oDs.Tables(0).Rows(0).Item("EtabConfig_SourceBourse")
                cboTypeAvanceRappelsEncaiss.Value = oDs.Tables(0).Rows(0).Item("EtabConfig_TypeAvanceRappelEncaiss")
            Else
                cboCompteHebergement.Value = Nothing
                cboCompteCreance.Value = Nothing
                cboCompteCreancePassee.Value = Nothing
                cboCompteContentieux.Value = Nothing
                cboSourceBourse.Value = Nothing
                cboTypeAvanceRappelsEncaiss.Value = Nothing
            End If
            Compte_Hebergement = cboCompteHebergement.Value
            Compte_Creance = cboCompteCreance.Value
            Compte_CreancePassee = cboCompteCreancePassee.Value
            Compte_Contentieux = cboCompteContentieux.Value
        End If

        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

#End Region

End Class
