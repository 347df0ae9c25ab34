' Checks imported student data, applies updates to existing student records, and loads the
' reference tables the import compares against. The Remplir methods query the database and store
' detached copies in the class fields _TableEleves, _TableElevesAutresEtab, _TableQualite and
' _TableDroitResto, which other methods of the class read. MettreAJourFiche takes one import row
' that carries both the new values and the current database values (the columns ending in _TS). It
' writes that row through several update routines in a fixed order and throws at the first
' failure. IsChampUniqueApresImport runs once rows are written and reports duplicated values of a
' field.
Imports VELRELIA.Global

Partial Public Class ImportDataSiecle

#Region "Variables"

#End Region

#Region "Vérif des données"

    ''' <summary>
    ''' Groups active students by the given column, also by establishment when bParEtab is set, and
    ''' keeps only groups with more than one record. Values that are null, empty, '0' or equal to
    ''' sDefaultValue are ignored, and all of them are compared as text. Returns True only when no
    ''' group remains. Returns False after showing the database error if the query fails, or after
    ''' listing the duplicates. sNomChamp is pasted into the SQL as it stands, so it must be a valid
    ''' column expression.
    ''' </summary>
    Private Function IsChampUniqueApresImport(ByVal sLibelleChamp As String, ByVal sNomChamp As String, ByVal sDefaultValue As String, ByVal bParEtab As Boolean) As Boolean
        Dim sSQL As String = ""
        Dim dsDoublon As New DataSet

        ' GROUP_CONCAT gathers the names of every student sharing the value. In per-establishment
        ' mode the Etab columns are grouped and sorted first, which lets the loop below write one
        ' header per establishment.
        sSQL = "  SELECT " & IIf(bParEtab, "TSF_Hote.Etab_Id, Etab_Nom, ", "") & sNomChamp & ", COUNT(TSF_HoteInfos.HoteInfos_Id) AS NbDoublons, GROUP_CONCAT(Hote_EleNom || ' ' || Hote_ElePre) AS NomDoublon "
        sSQL &= " FROM TSF_HoteInfos "
        sSQL &= "   INNER JOIN TSF_Hote ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
        sSQL &= "   INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = TSF_Hote.Etab_Id "
        sSQL &= " WHERE " & sNomChamp & "::text IS NOT Null "
        sSQL &= "   AND " & sNomChamp & "::text <> '' "
        sSQL &= "   AND " & sNomChamp & "::text <> " & Conversion.Convert.ToTxtBDD(sDefaultValue) & " "
        sSQL &= "   AND " & sNomChamp & "::text <> '0' "
        sSQL &= "   AND Hote_Supprime = False "
        sSQL &= " GROUP BY " & IIf(bParEtab, "TSF_Hote.Etab_Id, Etab_Nom, ", "") & sNomChamp
        sSQL &= " HAVING COUNT(TSF_HoteInfos.HoteInfos_Id) > 1 "
        sSQL &= " ORDER BY " & IIf(bParEtab, "Etab_Id, ", "") & sNomChamp
        If Not Variables.BDD.ExecuteSelect(sSQL, "Doublon", dsDoublon) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        If dsDoublon.Tables("Doublon").Rows.Count > 0 Then
            Dim sEtabsDoublon As String = ""
            Dim Drdoublon As DataRow
            Dim iNbEtab As Integer = 0
            Dim iEtabId As Integer = 0

            For Each Drdoublon In dsDoublon.Tables("Doublon").Rows
                If bParEtab Then
                    ' Rows arrive sorted by Etab_Id, so a header is written only when the id
                    ' changes. Because iEtabId starts at 0, the first row gets a header unless its
                    ' Etab_Id is 0.
                    If iEtabId <> Drdoublon("Etab_Id") Then
                        sEtabsDoublon &= vbCrLf & "Etablissement '" & Drdoublon("Etab_Nom") & "' :"
                        iEtabId = Drdoublon("Etab_Id")
                    End If
                End If
                sEtabsDoublon &= vbCrLf & " - " & sLibelleChamp & " '" & Drdoublon(sNomChamp) & "' attribué à " & Drdoublon("NbDoublons") & " personnes (" & Drdoublon("NomDoublon") & ")"
                ' iNbEtab counts duplicate lines, not establishments. With 25 duplicated values,
                ' 20 lines are listed and then "..." is added.
                iNbEtab += 1

                If iNbEtab = 20 Then
                    sEtabsDoublon &= vbCrLf & "..."
                    Exit For
                End If
            Next

            MessageBox.Show("Après importation des élèves, des erreurs dans le champ " & sLibelleChamp & " ont été remarquées." & vbCrLf & vbCrLf & "Ce champ devrait être unique d'un élève à un autre" & IIf(bParEtab, " au sein du même établissement", "") & ". Or les doublons suivants ont été repérés :" & sEtabsDoublon & vbCrLf & vbCrLf & "L'importation est donc annulée." & vbCrLf & "Veuillez vérifier votre fichier source.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Loads the days spreadsheet into _dsJours and checks each row's "ID ELEVE ETAB" against
    ''' _RNESansLettre. Both sides are converted to integers, so leading zeros are ignored. A
    ''' mismatch, a value of five characters or fewer, or a non-numeric tail throws; the exception
    ''' is logged and the method returns False. If the conversion returns Nothing, nothing is
    ''' checked and the result is True.
    ''' </summary>
    Private Function IsFichierJourRattache() As Boolean
        Try
            _dsJours = Conversion.Convert.FromXlsToDataset(_FichierJours_XLS)
            If Not _dsJours Is Nothing Then
                For Each dr As DataRow In _dsJours.Tables(0).Rows
                    ' Only the characters from index 5 onward are compared; the first five are
                    ' skipped.
                    If CInt(dr("ID ELEVE ETAB").ToString.Substring(5)) <> CInt(_RNESansLettre) Then
                        Throw New Exception("Ce fichier de Jours contient des élèves qui ne sont pas dans le fichier des élèves.")
                    End If
                Next
            End If
            Return True
        Catch Excp As System.Exception
            LogErreur(Excp.Message, True, False)
            Return False
        End Try
    End Function

#End Region

#Region "Update"

    ''' <summary>
    ''' Updates HoteInfos and then Hote, then the profile and meal rights, the self tariff, bank
    ''' details, receivables and events, in that order. Each failure throws, so the steps after it
    ''' are skipped.
    ''' </summary>
    Private Sub MettreAJourFiche(ByVal drImport As DataRow)
        Variables.fMain.SetStatusMessage("Modification : " & drImport("Hote_Elenom").ToString & " " & drImport("Hote_Elepre").ToString & " ...")

        UpdateTSF_HoteInfos(drImport, False)

        UpdateTSF_Hote(drImport)

        ' NePasToucherARegime comes from RemplirTableEleves. It is always True outside a
        ' start-of-year import, which leaves the profile, meal rights and self tariff unchanged
        ' for that student.
        If Not drImport("NePasToucherARegime") Then
            If drImport("Hote_Mode") = Mode.HOM Then
                UpdateTSF_HoteProfil(drImport)
            End If

            ' Meal rights are updated only when the import table carries the day columns, named
            ' like those built in RemplirTableDroitResto.
            If drImport.Table.Columns.Contains("Lundi_Dejeuner") Then
                UpdateDroitsResto(drImport)
            End If
        End If

        ' 7. Re-configuration du tarif Self
        If Not drImport("NePasToucherARegime") Then
            ' A null Tarif_Id is passed as 2.
            If Not Hote.ModifierTarifSelf(drImport("Hote_Id"), Conversion.Convert.SiDbNull(drImport("Tarif_Id"), 2), True) Then
                Throw New Exception("Erreur lors de l'attribution du tarif Self")
            End If
        End If

        ' Bank details are written only when the RIB column exists and is non-empty. An empty RIB
        ' keeps the existing details.
        If drImport.Table.Columns.Contains("HoteRib_Rib") Then
            If drImport("HoteRib_Rib").ToString.Length > 0 Then
                If [Global].Hote.ModifierCoordonneesBancairesPrincipales(drImport("Hote_Id"), drImport("HoteRib_Rib").ToString, drImport("HoteRib_Iban").ToString, drImport("HoteRib_Bic").ToString, drImport("HoteRib_Titulaire").ToString, 0, drImport("EtabPayeur_Lib").ToString, Sepa.HasRum(drImport("Hote_Id")), True) = False Then
                    Throw New Exception("Erreur lors de la modification des coordonnées bancaires")
                End If
            End If
        End If


        ' 8. Renomme la créance si elle est dans l'ancien état et non dans le nouvel état
        If Variables.ListAppli(ListAppliIndex.ELRETRA).IsActivate Then
            ' Receivables are renamed only when the ELRETRA application is active and the student
            ' number differs from the one currently stored.
            If drImport("HoteInfos_Elenoet") <> drImport("HoteInfos_Elenoet_TS") Then
                If Not ELRETRA.RenommerCreances(-1, drImport("Hote_Id"), False) Then
                    ' Erreur lors du renommage des créances 
                    Throw New Exception("Erreur lors du renommage des créances ")
                End If
            End If
        End If

        ' 9. Enregistre la modification du Dossier
        If Not Evenement.SetEvenFiche(drImport("Hote_Id"), Acte.ModifFiche, "Modification fiche") Then
            ' The general modification event is recorded for every updated record. The name events
            ' below are recorded only on a real change.
            Throw New Exception("Erreur lors de l'enregistrement de l'événement après mise à jour de la fiche")
        End If

        ' The comparison ignores case: "dupont" against "DUPONT" records no event. The event text
        ' reads old value "vers" new value.
        If drImport("Hote_Elenom").ToString.ToUpper.CompareTo(drImport("Hote_Elenom_TS").ToString.ToUpper) <> 0 Then
            If Not Evenement.SetEvenFiche(drImport("Hote_Id"), Acte.ModificationNom, drImport("Hote_Elenom_TS").ToString & " vers " & drImport("Hote_Elenom").ToString) Then
                Throw New Exception("Erreur lors de l'enregistrement de l'événement de modification de nom")
            End If
        End If
        If drImport("Hote_Elepre").ToString.ToUpper.CompareTo(drImport("Hote_Elepre_TS").ToString.ToUpper) <> 0 Then
            If Not Evenement.SetEvenFiche(drImport("Hote_Id"), Acte.ModificationPrenom, drImport("Hote_Elepre_TS").ToString & " vers " & drImport("Hote_Elepre").ToString) Then
                Throw New Exception("Erreur lors de l'enregistrement de l'événement de modification de prénom")
            End If
        End If

        Variables.Trace.AddToLogFile("UPDATE : " & drImport("Hote_Elenom").ToString() & " " & drImport("Hote_Elepre").ToString())
    End Sub

#End Region

#Region "Méthodes utilitaires"

    ''' <summary>
    ''' Walks backwards so RemoveAt does not shift rows not yet visited. A row is dropped when its
    ''' Code Structure is blank or its Type Structure is not "D". Errors are swallowed per row, so
    ''' if a column is missing every row is kept.
    ''' </summary>
    Private Sub NettoyerTableEleves(ByRef dsEleves As DataSet)
        Dim i As Integer
        For i = dsEleves.Tables(0).Rows.Count - 1 To 0 Step -1
            Try
                If dsEleves.Tables(0).Rows(i)("Code Structure").ToString.Trim.Length = 0 OrElse dsEleves.Tables(0).Rows(i)("Type Structure").ToString.ToUpper.Trim <> "D" Then
                    dsEleves.Tables(0).Rows.RemoveAt(i)
                End If
            Catch Excp As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Loads the active, non-deleted students of _Etab_Id with Hote_Elecom = 0 into _TableEleves,
    ''' sorted by surname and first name. _Etab_Id must be set first.
    ''' </summary>
    Private Sub RemplirTableEleves()
        Dim dsEleves As New DataSet
        Dim iAnnee As Integer = 0
        Dim sDivCodSort As String = GetNomDivisionSortanteCetteAnnee(iAnnee)
        Dim sSQL As String
        Dim sChampINe As String = "HoteInfos_Ine"
        ' When an INE reset is required, the INE column is replaced by empty text, so no stored
        ' INE is returned.
        If [Global].Data.IsRazINE2018Requis() Then
            sChampINe = "''::text"
        End If

        sSQL = "  SELECT TSF_Hote.Hote_Id, TSF_Hote.Division_Id, TSF_Hote.Regime_Id, TSF_HoteInfos.HoteInfos_Id, Hote_Elenom, Hote_Elepre, Hote_Naissance, "
        ' A blank or null student number becomes 0, and the cast to int4 drops leading zeros, so
        ' "00123" yields 123.
        sSQL &= "        UPPER(" & sChampINe & ") AS HoteInfos_Ine, COALESCE(CASE LENGTH(TRIM(HoteInfos_Elenoet)) WHEN 0 THEN 0::int4 ELSE HoteInfos_Elenoet::int4 END,0) AS HoteInfos_Elenoet, "
        ' The matching key is the surname plus the first 7 characters of the first name, passed
        ' through NoSpecialChar and UPPER. Surname "Abc" and first name "Defghijk" give
        ' "AbcDefghij" before those two functions run.
        sSQL &= "        UPPER(NoSpecialChar(Hote_Elenom || Substring(Hote_Elepre From 1 For " & 7 & "))) As NOM_PRENOM, "
        sSQL &= "        HoteProfil_Forfait_Module, "
        ' True when the division is flagged as leaving but its code differs from this year's
        ' leaving division name.
        sSQL &= "        (COALESCE(Division_Sortante, False)::bool AND COALESCE(Division_DivCod,'') <> " & Conversion.Convert.ToTxtBDD(sDivCodSort) & ") AS Vieille_Division_Sortante, "
        ' Outside a start-of-year import both flags are the constant True, so MettreAJourFiche
        ' never changes the regime.
        If IsImportSiecleDebutAnnee() Then
            sSQL &= "        COALESCE(NePasToucherADivision, False) AS NePasToucherADivision, "
            sSQL &= "        COALESCE(NePasToucherARegime, False) AS NePasToucherARegime "
        Else
            sSQL &= "        True AS NePasToucherADivision, "
            sSQL &= "        True AS NePasToucherARegime "
        End If
        sSQL &= " FROM TSF_Hote "
        sSQL &= "   INNER JOIN TSF_HoteInfos ON TSF_HoteInfos.HoteInfos_Id = TSF_Hote.HoteInfos_Id "
        sSQL &= "   INNER JOIN TSF_HoteProfil ON TSF_HoteProfil.Hote_Id = TSF_Hote.Hote_Id "
        sSQL &= "   LEFT JOIN TSF_Division ON TSF_Division.Division_Id = TSF_Hote.Division_Id "
        If IsImportSiecleDebutAnnee() Then
            sSQL &= "   LEFT JOIN "
            sSQL &= "   ( "
            sSQL &= "     SELECT Hote_Id, "
            ' For each student with events since the school-year start, a flag is True when the
            ' earliest creation or modification event comes before the latest event of the
            ' compared act. With no creation or modification event, the earliest date defaults to
            ' now, making the flag False. With no event of the compared act, the latest date falls
            ' back to the 2000 constant, which also gives False.
            sSQL &= "            COALESCE(MIN(CASE EventFiche_Acte IN (" & Acte.CreationFiche & ", " & Acte.ModifFiche & ") WHEN True THEN EventFiche_Date_Heure END)," & Conversion.Convert.ToDateBDD(Now) & ") < COALESCE(MAX(CASE EventFiche_Acte WHEN " & Acte.RetourDefinatif & " THEN EventFiche_Date_Heure END), '2000-01-01') AS NePasToucherADivision, "
            sSQL &= "            COALESCE(MIN(CASE EventFiche_Acte IN (" & Acte.CreationFiche & ", " & Acte.ModifFiche & ") WHEN True THEN EventFiche_Date_Heure END)," & Conversion.Convert.ToDateBDD(Now) & ") < COALESCE(MAX(CASE EventFiche_Acte WHEN " & Acte.ModifFicheSurPeriode & " THEN EventFiche_Date_Heure END), '2000-01-01') AS NePasToucherARegime "
            sSQL &= "     FROM TSF_EventFiche "
            ' The window starts on 1 July: that of the previous year when the current month is
            ' before July, otherwise that of the current year.
            sSQL &= "     WHERE EventFiche_Date_Heure >= " & Conversion.Convert.ToDateBDD(New Date(CInt(IIf(Now.Month < 7, Now.Year - 1, Now.Year)), 7, 1))
            sSQL &= "     GROUP BY Hote_Id "
            ' Students with no event in the window get NULL from this LEFT JOIN, which the
            ' COALESCE in the select list turns into False.
            sSQL &= "   ) AS NePasToucher ON NePasToucher.Hote_Id = TSF_Hote.Hote_Id "
        End If
        sSQL &= " WHERE TSF_Hote.Etab_Id = " & _Etab_Id
        sSQL &= "   AND Hote_Elecom = " & 0
        sSQL &= "   AND Hote_Supprime = False "
        sSQL &= " ORDER BY Hote_Elenom, Hote_Elepre "
        If Not Variables.BDD.ExecuteSelect(sSQL, "Eleves", dsEleves, False) Then
            Throw New Exception(Variables.BDD.ErrorMessage)
        End If

        ' Copy detaches the table from the local DataSet before storing it.
        _TableEleves = dsEleves.Tables("Eleves").Copy
    End Sub

    ''' <summary>
    ''' Loads active students of the other establishments the user is authorised for, including
    ''' card, password and photo columns. The newest record comes first, so a scan that stops at the
    ''' first match finds the most recently created record.
    ''' </summary>
    Private Sub RemplirTableElevesAutresEtab()
        Dim dsElevesAutresEtab As New DataSet
        Dim sSQL As String

        sSQL = "  SELECT Hote_Id, TSF_HoteInfos.HoteInfos_Id, Hote_Elenom, Hote_Elepre, Hote_Naissance, UPPER(HoteInfos_Ine) AS HoteInfos_Ine, COALESCE(CASE LENGTH(TRIM(HoteInfos_Elenoet)) WHEN 0 THEN 0 ELSE HoteInfos_Elenoet::int4 END,0) AS HoteInfos_Elenoet, UPPER(NoSpecialChar(Hote_Elenom || Substring(Hote_Elepre From 1 For " & 7 & "))) As NOM_PRENOM, TSF_Hote.Etab_Id, Etab_Nom, Hote_Mode, HoteInfos_Creation, "
        sSQL &= "        Hote_Carte, Hote_Carte2, Hote_Pwd, Hote_Photo "
        sSQL &= " FROM TSF_Hote "
        sSQL &= "   INNER JOIN TSF_HoteInfos ON TSF_HoteInfos.HoteInfos_Id = TSF_Hote.HoteInfos_Id "
        sSQL &= "   INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = TSF_Hote.Etab_Id "
        sSQL &= " WHERE TSF_Hote.Etab_Id <> " & _Etab_Id
        sSQL &= "   AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        sSQL &= "   AND Hote_Elecom = " & 0
        sSQL &= "   AND Hote_Supprime = False "
        sSQL &= " ORDER BY HoteInfos_Creation DESC "
        If Not Variables.BDD.ExecuteSelect(sSQL, "ElevesAutresEtab", dsElevesAutresEtab, False) Then
            Throw New Exception(Variables.BDD.ErrorMessage)
        End If

        _TableElevesAutresEtab = dsElevesAutresEtab.Tables("ElevesAutresEtab").Copy
    End Sub

    Private Sub RemplirTableQualite()
        _TableQualite = [Global].Data.RemplirTableQualite(_Etab_Id, 0)
    End Sub

    ''' <summary>
    ''' Builds one row per meal right of the Restauration application, with fourteen booleans for
    ''' lunch and dinner on each day. A column is True when some grid row of that right has the
    ''' matching usage, the day is open in etabconfig_j_ouvres, and the day's grid string contains
    ''' '1'.
    ''' </summary>
    Private Sub RemplirTableDroitResto()
        Dim dsDroitResto As New DataSet
        Dim sSQL As String

        sSQL = "  SELECT DR.DroitResto_Id, DR.DroitResto_Lib, "
        ' Day bits in etabconfig_j_ouvres: Sunday 1, Monday 2, Tuesday 4, Wednesday 8, Thursday
        ' 16, Friday 32, Saturday 64. A value of 62 (2+4+8+16+32) opens Monday to Friday only, so
        ' the Saturday and Sunday columns stay False.
        sSQL &= "     bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 2) = 2 AND DRG.DroitRestoGrille_Usage = " & DroitRestoGrille.DejLunch & " AND ""position""(COALESCE(DRG.droitrestogrille_lun, '0'::bpchar)::text, '1'::text) > 0) AS Lundi_Dejeuner, "
        sSQL &= "     bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 4) = 4 AND DRG.DroitRestoGrille_Usage = " & DroitRestoGrille.DejLunch & " AND ""position""(COALESCE(DRG.droitrestogrille_mar, '0'::bpchar)::text, '1'::text) > 0) AS Mardi_Dejeuner, "
        sSQL &= "     bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 8) = 8 AND DRG.DroitRestoGrille_Usage = " & DroitRestoGrille.DejLunch & " AND ""position""(COALESCE(DRG.droitrestogrille_mer, '0'::bpchar)::text, '1'::text) > 0) AS Mercredi_Dejeuner, "
        sSQL &= "     bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 16) = 16 AND DRG.DroitRestoGrille_Usage = " & DroitRestoGrille.DejLunch & " AND ""position""(COALESCE(DRG.droitrestogrille_jeu, '0'::bpchar)::text, '1'::text) > 0) AS Jeudi_Dejeuner, "
        sSQL &= "     bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 32) = 32 AND DRG.DroitRestoGrille_Usage = " & DroitRestoGrille.DejLunch & " AND ""position""(COALESCE(DRG.droitrestogrille_ven, '0'::bpchar)::text, '1'::text) > 0) AS Vendredi_Dejeuner, "
        sSQL &= "     bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 64) = 64 AND DRG.DroitRestoGrille_Usage = " & DroitRestoGrille.DejLunch & " AND ""position""(COALESCE(DRG.droitrestogrille_sam, '0'::bpchar)::text, '1'::text) > 0) AS Samedi_Dejeuner, "
        sSQL &= "     bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 1) = 1 AND DRG.DroitRestoGrille_Usage = " & DroitRestoGrille.DejLunch & " AND ""position""(COALESCE(DRG.droitrestogrille_dim, '0'::bpchar)::text, '1'::text) > 0) AS Dimanche_Dejeuner, "

        sSQL &= "     bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 2) = 2 AND DRG.DroitRestoGrille_Usage = " & DroitRestoGrille.DejDiner & " AND ""position""(COALESCE(DRG.droitrestogrille_lun, '0'::bpchar)::text, '1'::text) > 0) AS Lundi_Diner, "
        sSQL &= "     bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 4) = 4 AND DRG.DroitRestoGrille_Usage = " & DroitRestoGrille.DejDiner & " AND ""position""(COALESCE(DRG.droitrestogrille_mar, '0'::bpchar)::text, '1'::text) > 0) AS Mardi_Diner, "
        sSQL &= "     bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 8) = 8 AND DRG.DroitRestoGrille_Usage = " & DroitRestoGrille.DejDiner & " AND ""position""(COALESCE(DRG.droitrestogrille_mer, '0'::bpchar)::text, '1'::text) > 0) AS Mercredi_Diner,  "
        sSQL &= "     bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 16) = 16 AND DRG.DroitRestoGrille_Usage = " & DroitRestoGrille.DejDiner & " AND ""position""(COALESCE(DRG.droitrestogrille_jeu, '0'::bpchar)::text, '1'::text) > 0) AS Jeudi_Diner, "
        sSQL &= "     bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 32) = 32 AND DRG.DroitRestoGrille_Usage = " & DroitRestoGrille.DejDiner & " AND ""position""(COALESCE(DRG.droitrestogrille_ven, '0'::bpchar)::text, '1'::text) > 0) AS Vendredi_Diner, "
        sSQL &= "     bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 64) = 64 AND DRG.DroitRestoGrille_Usage = " & DroitRestoGrille.DejDiner & " AND ""position""(COALESCE(DRG.droitrestogrille_sam, '0'::bpchar)::text, '1'::text) > 0) AS Samedi_Diner, "
        sSQL &= "     bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 1) = 1 AND DRG.DroitRestoGrille_Usage = " & DroitRestoGrille.DejDiner & " AND ""position""(COALESCE(DRG.droitrestogrille_dim, '0'::bpchar)::text, '1'::text) > 0) AS Dimanche_Diner "
        sSQL &= " FROM TSF_DroitResto DR "
        ' A right with no grid rows still appears through the LEFT JOIN, but each bool_or over
        ' only NULL inputs then yields NULL rather than False.
        sSQL &= "   LEFT JOIN TSF_DroitRestoGrille DRG      ON DR.DroitResto_id = DRG.DroitResto_id"
        sSQL &= "   LEFT JOIN TSF_EtabConfig ON TSF_EtabConfig.Etab_Id = " & _Etab_Id
        sSQL &= " WHERE DR.Appli_Id = " & EnumAppli.Restauration
        sSQL &= " GROUP BY DR.DroitResto_Id, DR.DroitResto_Lib "
        sSQL &= " ORDER BY DR.DroitResto_Id "
        If Not Variables.BDD.ExecuteSelect(sSQL, "DroitResto", dsDroitResto) Then
            Throw New Exception("Erreur dans RemplirTableDroitResto." & vbCrLf & vbCrLf & "Détail :" & vbCrLf & Variables.BDD.ErrorMessage)
        End If
        _TableDroitResto = dsDroitResto.Tables("DroitResto").Copy
    End Sub

#End Region

End Class
