Imports VELRELIA.[Global]
Imports VELRELIA.[Global].Variables
Imports VELRELIA.[Global].Data
Imports VELRELIA.DataClass

Partial Public Class ImportDataSiecle

    ''' <summary>
    ''' Détermine quel TSF_Etab utiliser pour importer les données Siècle dedans
    ''' </summary>
    ''' <remarks>
    ''' Gère le cas particulier de 620000x en Corse qui étaient jusque là dans TSF_Etab
    '''  avec "020000x" comme TSF_Etab.EtabInfos_Num_Etab pour une raison inconnue
    '''  ... il faut maintenant mettre "X020000x" pour que ce soit possible !
    ''' </remarks>
    Private Sub TrouverEtablissementConcerne()

        Dim oSql As String
        Dim oDs As DataSet = Nothing

        ' On cherche un unique TSF_Etab dans lequel insérer Siècle
        oSql = "  SELECT TSF_Etab.Etab_Id "
        oSql &= " FROM TSF_Etab "
        oSql &= "   INNER JOIN TSF_EtabInfos ON TSF_EtabInfos.EtabInfos_Id = TSF_Etab.EtabInfos_Id "
        ' The match is a substring LIKE. An empty number would give '%%' and match every
        ' establishment, so a placeholder text is searched instead.
        oSql &= " WHERE EtabInfos_Num_Etab like '%" & IIf(_RNESansLettre.Length = 0, "pas de rne", _RNESansLettre.Replace("'", "''")) & "%' "
        If Not BDD.ExecuteSelect(oSql, "Etab", oDs) Then Throw New Exception(BDD.ErrorMessage)

        ' Exactly one establishment is needed. Zero or several matches fall through to the 620
        ' case or to the error.
        If oDs.Tables(0).Rows.Count = 1 Then
            Etab_Id = CInt(oDs.Tables(0).Rows(0).Item("Etab_Id"))
        Else

            ' Gestion du cas particulier Corse 020000x et 620000x

            If _RNESansLettre.StartsWith("620") Then
                ' Rewrites the number inside the query already built, so the escaped form is
                ' what gets replaced. For example "6201234" becomes "020" plus "1234" padded
                ' to 4 digits, giving "0201234"; a short "620123" gives "0200123".
                oSql = oSql.Replace(_RNESansLettre.Replace("'", "''"), ("020" & _RNESansLettre.Substring("620".Length).PadLeft(7 - "620".Length, "0"c)).Replace("'", "''"))
                If Not BDD.ExecuteSelect(oSql, "EtabSpecialCorse", oDs) Then Throw New Exception(BDD.ErrorMessage)
                ' The second result goes into its own table in the same DataSet, so it is read
                ' by name rather than as Tables(0), which still holds the first query.
                If oDs.Tables("EtabSpecialCorse").Rows.Count = 1 Then
                    Etab_Id = CInt(oDs.Tables("EtabSpecialCorse").Rows(0).Item("Etab_Id"))
                Else
                    Throw New Exception("Impossible d'identifier l'établissement LorbeVo auquel ce" & vbCrLf & _
                                        " fichier Siècle correspond." & vbCrLf & vbCrLf & _
                                        "Le numéro établissement '" & _RNESansLettre.PadLeft(7, "0"c) & "' (peu importe la lettre derrière)" & vbCrLf & _
                                        "n'a pas été trouvé de façon unique dans LorbeVo.")
                End If
            Else
                Throw New Exception("Impossible d'identifier l'établissement LorbeVo auquel ce" & vbCrLf & _
                                    " fichier Siècle correspond." & vbCrLf & vbCrLf & _
                                    "Le numéro établissement '" & _RNESansLettre.PadLeft(7, "0"c) & "' (peu importe la lettre derrière)" & vbCrLf & _
                                    "n'a pas été trouvé de façon unique dans LorbeVo.")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Retourne la ligne de la table des 
    '''   qualités correspondant au libellé de régime passé en paramètre, 
    '''   éventuellement traduit en LorbeVo
    ''' et crée ce régime si besoin
    ''' </summary>
    Private Function TrouverRegime(ByVal sRegimeRetenu As String) As DataRow

        Dim oResult As DataRow
        Dim oSousRegimes() As String

        ' Existe-il dejà comme ça ?
        oResult = GetRegime(sRegimeRetenu)
        If oResult IsNot Nothing Then Return oResult

        ' Est-il dans les dictionnaires ? Idem ?
        If Dictionnaires.Regimes.ContainsKey(sRegimeRetenu) Then
            ' Récupération du nom LorbeVo par défaut et de ses régimes spéficiques
            sRegimeRetenu = Dictionnaires.Regimes.Item(sRegimeRetenu)
            ' The dictionary value is a comma-separated list, for example "A,B". Every entry
            ' is tried as an existing label, and the first one is the label used if the regime
            ' has to be created.
            oSousRegimes = sRegimeRetenu.Split(CChar(","))
            sRegimeRetenu = oSousRegimes(0)

            ' Existe-il ainsi avec le libellé LorbeVo ?
            For i As Int32 = 0 To oSousRegimes.Length - 1
                ' Once the regime is created, the closing recursive call finds it through
                ' GetRegime. That call also attaches full access, because a new regime has no
                ' DroitResto_Id.
                oResult = GetRegime(oSousRegimes(i))
                If oResult IsNot Nothing Then Return oResult
            Next
        End If

        ' Création du régime
        If Not BDD.ExecuteInsert("INSERT INTO TSF_Regime (Regime_Id, Regime_Lib) VALUES (NextId('TSF_Regime'), " & Conversion.Convert.ToTxtBDD(sRegimeRetenu) & ")", False) Then Throw New Exception(BDD.ErrorMessage)

        ' Re-Remplir les tables Régime / DroitResto / RegimeDroitResto
        RemplirTableQualite()

        ' A-t-on créé le régime cherché ? Ou bien l'a-t-on trouvé ?
        Return TrouverRegime(sRegimeRetenu)

    End Function

    Private Function GetRegime(ByVal sRegimeLib As String) As DataRow

        For Each row As DataRow In _TableQualite.Rows
            ' Matching ignores case and spaces, so "Demi pension" matches "DEMIPENSION". Only
            ' the first matching row is used.
            If row("Regime_Lib").ToString.ToUpper.Replace(" ", "").CompareTo(sRegimeLib.ToUpper.Replace(" ", "")) = 0 Then
                ' After the tables are reloaded, the method returns at once, so the loop over
                ' the previous rows is never resumed.
                If IsDBNull(row("DroitResto_Id")) Then
                    ' Attribuer à ce régime le droit resto "Accès total"
                    AttribuerDroitRestoAccesTotalSurRegime(CInt(row("Regime_Id")))

                    ' Re-remplir les tables
                    RemplirTableQualite()

                    ' Puis le récupérer sous ce nouveau standard
                    Return GetRegime(sRegimeLib)
                Else
                    Return row
                End If
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Crée le droit resto "accès total" le cas échéant
    '''  et toutes les grilles liées
    '''  et attache cette grosse grille-accès total au régime passé en paramètre
    ''' </summary>
    ''' <remarks>
    ''' Attention, on suppose que le régime n'a aucun droitresto à ce stade
    ''' </remarks>
    Private Sub AttribuerDroitRestoAccesTotalSurRegime(ByVal Regime_Id As Int32)
        Dim oSql As String
        Dim oDs As DataSet
        Dim bDroitChange As Boolean = False

        ' Créer le Droit Resto "Accès Total" s'il n'existe pas 
        Dim sDroitRestoLib As String = " Acces Total"
        ' The label must match exactly, leading space included. A full-access right stored
        ' under any other spelling is not found, and a new one is created.
        Dim drResults() As DataRow = _TableDroitResto.Select("DroitResto_Lib = '" & sDroitRestoLib & "'")
        Dim iDroitRestoId As Int32
        If drResults.Length = 0 Then

            oDs = New DataSet()
            ' The id is fetched first because it is needed for the insert, for the grids and
            ' for the regime link.
            If Not BDD.ExecuteStoredProcedure("SELECT NextId('TSF_DroitResto')", oDs, False) Then Throw New Exception(BDD.ErrorMessage)
            iDroitRestoId = CInt(oDs.Tables(0).Rows(0).Item(0))

            oSql = " INSERT INTO TSF_DroitResto "
            oSql &= " (DroitResto_Id, Appli_Id, DroitResto_Elecom, DroitResto_Lib, DroitResto_Borne, DroitResto_En_Service"
            oSql &= " ) VALUES ( "
            oSql &= CStr(iDroitRestoId) & ","
            oSql &= CStr(1) & ","
            oSql &= CStr(0) & ","
            oSql &= Conversion.Convert.ToTxtBDD(sDroitRestoLib) & ","
            ' One bit per terminal in use, so 3 terminals give 2^3 - 1 = 7, binary 111.
            oSql &= CStr((2 ^ (ListAppli.Item(1).Appli_Nb_Bornes_Used)) - 1) & ","
            oSql &= " True)"

            If Not BDD.ExecuteInsert(oSql, False) Then Throw New Exception(BDD.ErrorMessage)

        Else
            ' Remettre en service le droit resto existant
            iDroitRestoId = CInt(drResults(0).Item("DroitResto_Id"))
            ' The update only touches a right that is out of service, so a right already in
            ' service is left unchanged.
            oSql = " UPDATE TSF_DroitResto "
            oSql &= " SET DroitResto_En_Service = True "
            oSql &= " WHERE DroitResto_Id = " & iDroitRestoId
            oSql &= "   AND DroitResto_En_Service = False "

            If Not BDD.ExecuteUpdate(oSql, False) Then Throw New Exception(BDD.ErrorMessage)

        End If

        ' Créer les grilles liées le cas échéant
        bDroitChange = False
        Dim jour As String
        Dim oGrilleSemaine As New ArrayList()
        Dim oEtabConfigId As Int32
        ' Each day index 0 to 6 tests bit i + 1 of the opening days. A day counts as open as
        ' soon as any one establishment configuration opens it.
        For i As Int32 = 0 To 6
            jour = "0"
            For Each oEtabConfigId In ListEtabConfig.Keys
                If Conversion.Convert.IsBitTrue(ListEtabConfig(oEtabConfigId).EtabConfig_J_Ouvres, i + 1) Then
                    jour = "1"
                    Exit For
                End If
            Next
            ' Each day gets one 72-character string, all '1' for an open day or all '0' for a
            ' closed one.
            oGrilleSemaine.Add(New String(CChar(jour), 72))
        Next

        ' Attacher la grille à cette grosse grille d'accès total
        Dim retCode As ResultatModification
        ' The same weekly pattern is written for each of the Config_Nb_Semaine weeks, under
        ' the lunch, lunch-and-dinner and dinner usages. If that count is 0, no grid is
        ' written.
        For j As Int32 = 1 To ConfigGeneral.Config_Nb_Semaine

            retCode = InsertOrUpdateDroitRestoGrille(iDroitRestoId, Usage.Dejeuner, j, oGrilleSemaine)
            Select Case retCode
                Case ResultatModification.Erreur : Throw New Exception(BDD.ErrorMessage)
                Case ResultatModification.Modifie : bDroitChange = True
            End Select

            retCode = InsertOrUpdateDroitRestoGrille(iDroitRestoId, Usage.DejeunerDiner, j, oGrilleSemaine)
            Select Case retCode
                Case ResultatModification.Erreur : Throw New Exception(BDD.ErrorMessage)
                Case ResultatModification.Modifie : bDroitChange = True
            End Select

            retCode = InsertOrUpdateDroitRestoGrille(iDroitRestoId, Usage.Diner, j, oGrilleSemaine)
            Select Case retCode
                Case ResultatModification.Erreur : Throw New Exception(BDD.ErrorMessage)
                Case ResultatModification.Modifie : bDroitChange = True
            End Select
        Next

        ' Attacher le droit resto au régime
        oSql = " INSERT INTO TSF_RegimeDroitResto (Regime_Id, DroitResto_Id) VALUES ("
        ' The regime is expected to have no link to this right yet.
        oSql &= Regime_Id & "," & iDroitRestoId & ")"
        If Not BDD.ExecuteInsert(oSql, False) Then Throw New Exception(BDD.ErrorMessage)

        ' Recharger la table des droits resto si modification
        If bDroitChange Then RemplirTableDroitResto()

    End Sub

    ''' <summary>
    ''' Rights are rebuilt from scratch on every import. The host's old rights are deleted
    ''' first, so every early exit below leaves only what was added before it.
    ''' </summary>
    Private Sub UpdateDroitsResto(ByRef drImport As DataRow)

        ' Droits réinitialisés à chaque import, par hote

        Dim oResults() As DataRow
        Dim oResult As DataRow
        Dim sGrilleName As String

        ' Supprimer les anciens droits resto
        If Not DeleteHoteDroitResto(drImport.Item("Hote_Id")) Then Throw New Exception(BDD.ErrorMessage)
        ' The old rights were already deleted above, so an identifier-only host leaves the
        ' import with no meal right at all.
        If drImport.Item("Hote_Mode") = VELRELIA.[Global].Mode.identifiant_seulement Then Exit Sub

        ' S'il n'y a pas de droit resto, on s'arrête là
        If _
            IsDBNull(drImport.Item("Lundi_Dejeuner")) AndAlso _
            IsDBNull(drImport.Item("Mardi_Dejeuner")) AndAlso _
            IsDBNull(drImport.Item("Mercredi_Dejeuner")) AndAlso _
            IsDBNull(drImport.Item("Jeudi_Dejeuner")) AndAlso _
            IsDBNull(drImport.Item("Vendredi_Dejeuner")) AndAlso _
            IsDBNull(drImport.Item("Samedi_Dejeuner")) AndAlso _
            IsDBNull(drImport.Item("Dimanche_Dejeuner")) AndAlso _
            IsDBNull(drImport.Item("Lundi_Diner")) AndAlso _
            IsDBNull(drImport.Item("Mardi_Diner")) AndAlso _
            IsDBNull(drImport.Item("Mercredi_Diner")) AndAlso _
            IsDBNull(drImport.Item("Jeudi_Diner")) AndAlso _
            IsDBNull(drImport.Item("Vendredi_Diner")) AndAlso _
            IsDBNull(drImport.Item("Samedi_Diner")) AndAlso _
            IsDBNull(drImport.Item("Dimanche_Diner")) _
        Then
            ' All 14 day flags are null, so the host keeps no meal right.
            Exit Sub
        End If

        ' Droit Resto / Accès correspondant au régime de l'enregistrement Siècle current
        oResults = _TableQualite.Select("Regime_Id = " & drImport.Item("Regime_Id"))
        ' Assumes the import row's Regime_Id is present in _TableQualite; oResults(0) is read
        ' with no length check, here and again further down.
        If Not IsDBNull(oResults(0).Item("DroitResto_Id")) Then

            ' Even when the regime's right is found and its 14 flags equal the import, no
            ' host-specific right is inserted. The regime's own right already gives the same
            ' weekly pattern.
            Dim oResults2() As DataRow = _TableDroitResto.Select("DroitResto_Id = " & oResults(0).Item("DroitResto_Id"))

            ' Identifier ce droitresto de façon certaine
            If (oResults2 IsNot Nothing) AndAlso (oResults2.Length > 0) Then

                ' Le droit resto trouvé correspond au droit resto à attacher à l'hote ?
                If _
                    oResults2(0).Item("Lundi_Dejeuner") = drImport.Item("Lundi_Dejeuner") AndAlso _
                    oResults2(0).Item("Mardi_Dejeuner") = drImport.Item("Mardi_Dejeuner") AndAlso _
                    oResults2(0).Item("Mercredi_Dejeuner") = drImport.Item("Mercredi_Dejeuner") AndAlso _
                    oResults2(0).Item("Jeudi_Dejeuner") = drImport.Item("Jeudi_Dejeuner") AndAlso _
                    oResults2(0).Item("Vendredi_Dejeuner") = drImport.Item("Vendredi_Dejeuner") AndAlso _
                    oResults2(0).Item("Samedi_Dejeuner") = drImport.Item("Samedi_Dejeuner") AndAlso _
                    oResults2(0).Item("Dimanche_Dejeuner") = drImport.Item("Dimanche_Dejeuner") AndAlso _
                    oResults2(0).Item("Lundi_Diner") = drImport.Item("Lundi_Diner") AndAlso _
                    oResults2(0).Item("Mardi_Diner") = drImport.Item("Mardi_Diner") AndAlso _
                    oResults2(0).Item("Mercredi_Diner") = drImport.Item("Mercredi_Diner") AndAlso _
                    oResults2(0).Item("Jeudi_Diner") = drImport.Item("Jeudi_Diner") AndAlso _
                    oResults2(0).Item("Vendredi_Diner") = drImport.Item("Vendredi_Diner") AndAlso _
                    oResults2(0).Item("Samedi_Diner") = drImport.Item("Samedi_Diner") AndAlso _
                    oResults2(0).Item("Dimanche_Diner") = drImport.Item("Dimanche_Diner") _
                Then

                    ' Oui ! Alors, on n'a rien d'autre à faire.
                    Exit Sub

                End If

            End If
        End If

        ' Recherche du droit resto
        For Each oResult In _TableDroitResto.Rows
            ' The first existing right whose 14 flags all match is reused and linked to the
            ' host, so no duplicate grid is created.
            If _
                oResult.Item("Lundi_Dejeuner") = drImport.Item("Lundi_Dejeuner") AndAlso _
                oResult.Item("Mardi_Dejeuner") = drImport.Item("Mardi_Dejeuner") AndAlso _
                oResult.Item("Mercredi_Dejeuner") = drImport.Item("Mercredi_Dejeuner") AndAlso _
                oResult.Item("Jeudi_Dejeuner") = drImport.Item("Jeudi_Dejeuner") AndAlso _
                oResult.Item("Vendredi_Dejeuner") = drImport.Item("Vendredi_Dejeuner") AndAlso _
                oResult.Item("Samedi_Dejeuner") = drImport.Item("Samedi_Dejeuner") AndAlso _
                oResult.Item("Dimanche_Dejeuner") = drImport.Item("Dimanche_Dejeuner") AndAlso _
                oResult.Item("Lundi_Diner") = drImport.Item("Lundi_Diner") AndAlso _
                oResult.Item("Mardi_Diner") = drImport.Item("Mardi_Diner") AndAlso _
                oResult.Item("Mercredi_Diner") = drImport.Item("Mercredi_Diner") AndAlso _
                oResult.Item("Jeudi_Diner") = drImport.Item("Jeudi_Diner") AndAlso _
                oResult.Item("Vendredi_Diner") = drImport.Item("Vendredi_Diner") AndAlso _
                oResult.Item("Samedi_Diner") = drImport.Item("Samedi_Diner") AndAlso _
                oResult.Item("Dimanche_Diner") = drImport.Item("Dimanche_Diner") _
            Then

                ' Insérer le droit resto dans la table de cet hote concerné
                InsertHoteDroitResto(drImport.Item("Hote_Id"), oResult.Item("DroitResto_Id"))
                ' Only one right is linked per host.
                Exit Sub

            End If
        Next

        ' Créer une nouvelle grille et l'insérer dans la table de cet hote concerné
        sGrilleName = ""
        ' Only when the regime has a right and every flag is False is a single -1 grid added.
        ' If the regime has no right and every flag is False, the Else branch runs and adds
        ' nothing.
        If _
            (Not IsDBNull(oResults(0).Item("DroitResto_Id"))) AndAlso _
            drImport.Item("Lundi_Dejeuner") = False AndAlso _
            drImport.Item("Mardi_Dejeuner") = False AndAlso _
            drImport.Item("Mercredi_Dejeuner") = False AndAlso _
            drImport.Item("Jeudi_Dejeuner") = False AndAlso _
            drImport.Item("Vendredi_Dejeuner") = False AndAlso _
            drImport.Item("Samedi_Dejeuner") = False AndAlso _
            drImport.Item("Dimanche_Dejeuner") = False AndAlso _
            drImport.Item("Lundi_Diner") = False AndAlso _
            drImport.Item("Mardi_Diner") = False AndAlso _
            drImport.Item("Mercredi_Diner") = False AndAlso _
            drImport.Item("Jeudi_Diner") = False AndAlso _
            drImport.Item("Vendredi_Diner") = False AndAlso _
            drImport.Item("Samedi_Diner") = False AndAlso _
            drImport.Item("Dimanche_Diner") = False _
        Then
            AjouterGrilleResto(drImport.Item("Hote_Id"), -1, False)
        Else

            ' Déjeuners
            If drImport.Item("Lundi_Dejeuner") Then
                ' Day numbers run from 1 for Monday to 6 for Saturday, with 0 for Sunday. The
                ' last argument is False for lunch and True for dinner.
                AjouterGrilleResto(drImport.Item("Hote_Id"), 1, False)
            End If
            If drImport.Item("Mardi_Dejeuner") Then
                AjouterGrilleResto(drImport.Item("Hote_Id"), 2, False)
            End If
            If drImport.Item("Mercredi_Dejeuner") Then
                AjouterGrilleResto(drImport.Item("Hote_Id"), 3, False)
            End If
            If drImport.Item("Jeudi_Dejeuner") Then
                AjouterGrilleResto(drImport.Item("Hote_Id"), 4, False)
            End If
            If drImport.Item("Vendredi_Dejeuner") Then
                AjouterGrilleResto(drImport.Item("Hote_Id"), 5, False)
            End If
            If drImport.Item("Samedi_Dejeuner") Then
                AjouterGrilleResto(drImport.Item("Hote_Id"), 6, False)
            End If
            If drImport.Item("Dimanche_Dejeuner") Then
                AjouterGrilleResto(drImport.Item("Hote_Id"), 0, False)
            End If
            If drImport.Item("Lundi_Diner") Then
                AjouterGrilleResto(drImport.Item("Hote_Id"), 1, True)
            End If
            If drImport.Item("Mardi_Diner") Then
                AjouterGrilleResto(drImport.Item("Hote_Id"), 2, True)
            End If
            If drImport.Item("Mercredi_Diner") Then
                AjouterGrilleResto(drImport.Item("Hote_Id"), 3, True)
            End If
            If drImport.Item("Jeudi_Diner") Then
                AjouterGrilleResto(drImport.Item("Hote_Id"), 4, True)
            End If
            If drImport.Item("Vendredi_Diner") Then
                AjouterGrilleResto(drImport.Item("Hote_Id"), 5, True)
            End If
            If drImport.Item("Samedi_Diner") Then
                AjouterGrilleResto(drImport.Item("Hote_Id"), 6, True)
            End If
            If drImport.Item("Dimanche_Diner") Then
                AjouterGrilleResto(drImport.Item("Hote_Id"), 0, True)
            End If

        End If

    End Sub


End Class
