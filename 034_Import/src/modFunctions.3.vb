' Builds the import preview by matching each row of the imported source file against the existing
' host records of one establishment. SelectPreview copies the selected source columns and narrows
' the rows with EpureFile. It then loads every non-deleted host of the chosen type into memory
' with one query and looks up each row: first by the identification field, then by a truncated
' name plus first-name key, with homonyms weeded out by identifier and birth date. InsertOrUpdate
' adds the outcome to the preview as a new or recognised record, and MemoDoublon records ambiguous
' matches. All of them update the shared cptFiche counters and the ListeHoteReconnu and
' ListeHoteDoublon lists.
Imports System
Imports Microsoft.Win32
Imports System.Xml.Xsl
Imports System.Net.Dns
Imports System.Drawing.Printing
Imports VELRELIA.Global
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Ressources.Textes
Imports System.Net.Mail
Imports VELRELIA.Conversion
Imports VELRELIA.Database
Imports VELRELIA.Environnement
Imports Infragistics.Win.UltraWinGrid
Imports System.Net.NetworkInformation

Partial Module modFunctions

#Region "Load Fichier"
    ''' <summary>
    ''' The default "***Pas de selection***" for either list means no filtering on that column in
    ''' EpureFile. Counters in cptFiche are only incremented here, never reset, so the caller owns
    ''' their initial state.
    ''' </summary>
    Public Sub SelectPreview(Optional ByVal lstDivisionSelect As String = "***Pas de selection***", Optional ByVal lstRegimeSelect As String = "***Pas de selection***")

        Dim dtSourceTemp As DataTable = Nothing
        Dim colPreview As DataColumn = Nothing
        Dim rSelect As DataRow = Nothing
        Dim progress As Decimal = Nothing

        Dim cmd As System.Data.IDbCommand
        Dim dsBDD As DataSet

        Dim rowsBDD() As DataRow

        Dim cleCriteria As String
        Dim valeurCriteria As String

        Dim CriteriaKey As String

        Dim reconnue As Boolean


        Cursor.Current = Curseur(Curseurs.Attente)

        ' The source table is copied so that the preview columns added next do not alter the table
        ' GetSourceFile keeps.
        dtSourceTemp = oImport.GetSourceFile(oImport.ListFieldsSelect).Copy
        oImport.AddFieldPreview(dtSourceTemp)

        ' Traitement des lignes issues du fichier
        ' Uniquement sur les lignes suceptible d'Ítre interpretée
        Dim rowsPreview As DataRow() = Nothing
        ' Only rows passing the division and regime filters are processed, but the progress step
        ' below still divides by the row count of the whole copy.
        rowsPreview = EpureFile(dtSourceTemp, lstDivisionSelect, lstRegimeSelect)

        ' init du dt de preview
        oImport._dtPreview = dtSourceTemp.Clone

        rSelect = Nothing

        Dim CriteriaNomPrenom As String = String.Empty
        dsBDD = Nothing
        Dim QueryHote As String = String.Empty

        ' Both lists are rebuilt from scratch on every preview, as comma-separated Hote_Id
        ' strings.
        ListeHoteReconnu = String.Empty
        ListeHoteDoublon = String.Empty

        ' NOM_PRENOM is the database side of the fallback match: the last name joined to the first
        ' 7 characters of the first name, passed through NoSpecialChar. The import side at the
        ' name-matching step must build the same key.
        QueryHote = "SELECT NoSpecialChar(Hote_Elenom || Substring(Hote_Elepre From 1 For " & 7 & ")) As NOM_PRENOM,"
        QueryHote &= " TSF_Hote.Hote_Elecom, TSF_Hote.Hote_Id "

        'Champs de l'hote
        For Each e As Integer In [Enum].GetValues(GetType(ChampsDispo))
            'Traitement des champs par plage : uniquement ceux du type de donnees importe
            Dim dok As Boolean = True
            ' Enum values are grouped in ranges of about fifty per data type, and a range is
            ' queried only when it belongs to the imported type. For example, value 260 is kept
            ' only for Bourse imports, while values outside every range are always kept.
            If e >= 250 AndAlso e < 299 Then
                dok = oImport.TypeDonnees = TypeDonnees.Bourse
            End If
            If e >= 300 AndAlso e < 349 Then
                dok = oImport.TypeDonnees = TypeDonnees.Opposition
            End If
            If e >= 350 AndAlso e < 399 Then
                dok = oImport.TypeDonnees = TypeDonnees.Encaiss
            End If
            If e >= 400 AndAlso e < 449 Then
                dok = oImport.TypeDonnees = TypeDonnees.AideELRETRA
            End If
            If e >= 450 AndAlso e < 499 Then
                dok = oImport.TypeDonnees = TypeDonnees.Revenu
                ' Traitement des demandes de traitement des revenus avec QF ou revenu fiscal
                If Not CBool(ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur) AndAlso e = 451 Then
                    dok = False
                End If
            End If
            If e >= 500 AndAlso e < 549 Then
                dok = oImport.TypeDonnees = TypeDonnees.RevenuELRETRA
                ' Traitement des demandes de traitement des revenus avec QF ou revenu fiscal
                If Not CBool(ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur) AndAlso e = 501 Then
                    dok = False
                End If
            End If

            If dok Then
                Dim Cle As String = [Enum].GetName(GetType(ChampsDispo), e)

                'Ignore tous les champs Droit_Resto... et ForfaitModule... car ne pas charger en tant que Hote
                If Not Cle.ToUpper.StartsWith("DroitRestoGrille".ToUpper) AndAlso _
                        Not Cle.ToUpper.StartsWith("ForfaitModule".ToUpper) Then

                    ' Fields that are not columns of the host tables get a typed literal
                    ' placeholder instead. This gives the host table the same columns as the
                    ' preview, for example an empty text for Bourse_Part or today's date for
                    ' Opposition_Debut.
                    Select Case Cle.ToUpper
                        Case "Groupe_Lib".ToUpper
                            QueryHote &= ", Groupes_Libs "

                        Case "Bourse_Part".ToUpper
                            QueryHote &= ", ''::text AS Bourse_Part "

                        Case "Bourse_Taux".ToUpper
                            QueryHote &= ", ''::text AS Bourse_Taux "

                        Case "Bourse_NbTaux".ToUpper
                            QueryHote &= ", 0::int4 AS Bourse_NbTaux "

                        Case "Opposition_Debut".ToUpper
                            QueryHote &= ", " & ToDateBDD(Now) & "::date AS Opposition_Debut "

                        Case "Opposition_Fin".ToUpper
                            QueryHote &= ", Null::date AS Opposition_Fin "

                        Case "Opposition_Raison".ToUpper
                            QueryHote &= ", ''::text AS Opposition_Raison "

                        Case "Opposition_HeureDebut".ToUpper
                            QueryHote &= ", " & ToDateBDD(Now.Date) & "::timestamp AS Opposition_HeureDebut "

                        Case "Opposition_HeureFin".ToUpper
                            ' Midnight of today plus one day minus one second gives 23:59:59 of
                            ' today, closing the default opposition window.
                            QueryHote &= ", " & ToDateBDD(Now.Date.AddDays(1).AddSeconds(-1)) & "::timestamp AS Opposition_HeureFin "

                        Case "Encaiss_Montant".ToUpper
                            QueryHote &= ", 0::float8 AS Encaiss_Montant "

                        Case "Encaiss_DateAction".ToUpper
                            QueryHote &= ", " & ToDateBDD(Now) & "::timestamp AS Encaiss_DateAction "

                        Case "Encaiss_EtabPayeur".ToUpper
                            QueryHote &= ", 'Non spécifié'::text AS Encaiss_EtabPayeur "

                        Case "Encaiss_LieuCompens".ToUpper
                            QueryHote &= ", 'France'::text AS Encaiss_LieuCompens "

                        Case "Encaiss_Titulaire".ToUpper
                            QueryHote &= ", ''::text AS Encaiss_Titulaire "

                        Case "Encaiss_NumCheque".ToUpper
                            QueryHote &= ", ''::text AS Encaiss_NumCheque "

                        Case "Encaiss_Detail".ToUpper
                            QueryHote &= ", ''::text AS Encaiss_Detail "

                        Case "AideELRETRA_Montant".ToUpper
                            QueryHote &= ", 0::float8 AS AideELRETRA_Montant "

                        Case "Solde_Self".ToUpper
                            QueryHote &= ", 0::float8 AS Solde_Self "

                        Case "Solde_Cafet".ToUpper
                            QueryHote &= ", 0::float8 AS Solde_Cafet "

                        Case "Solde_Photocopie".ToUpper
                            QueryHote &= ", 0::float8 AS Solde_Photocopie "

                        Case "HoteRib_Lieu_Compens".ToUpper
                            QueryHote &= ", LieuCompens_Lib "

                        Case "HoteRib_Etab_Payeur".ToUpper
                            QueryHote &= ", EtabPayeur_Lib "

                        Case "Creance_Revenu_Fiscal".ToUpper
                            QueryHote &= ", null::int4 AS Creance_Revenu_Fiscal "

                        Case "Creance_Nb_Enfants_Charge".ToUpper
                            QueryHote &= ", null::int4 AS Creance_Nb_Enfants_Charge "
                        Case "RespFinancier_Nom".ToUpper
                            QueryHote &= ", null::text AS RespFinancier_Nom "
                        Case "RespFinancier_Prenom".ToUpper
                            QueryHote &= ", null::text AS RespFinancier_Prenom "

                        Case Else
                            ' Any other enum name is used directly as a column name, so it must
                            ' exist in one of the joined tables or the whole query fails.
                            QueryHote &= ", " & Cle
                    End Select
                End If
            End If
        Next

        ' InsertOrUpdate reads these three columns and Hote_Elecom from the matched row. A host
        ' with no tarif for application 1 gets 0.
        QueryHote &= ", TSF_Hote.Regime_Id, Hote_Mode, COALESCE(TSC_HoteTarif.Tarif_Id, 0) AS Tarif_Id "

        QueryHote &= " FROM TSF_Hote"
        QueryHote &= "	INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id"
        QueryHote &= "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        QueryHote &= "	LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id"
        QueryHote &= "	LEFT JOIN TSC_HoteRib ON (TSF_Hote.Hote_Id = TSC_HoteRib.Hote_Id AND TSC_HoteRib.HoteRib_Rib_Principal = True) "
        QueryHote &= "   LEFT JOIN TSC_LieuCompens ON TSC_HoteRib.LieuCompens_Id = TSC_LieuCompens.LieuCompens_Id"
        QueryHote &= "   LEFT JOIN TSC_EtabPayeur ON TSC_HoteRib.EtabPayeur_Id = TSC_EtabPayeur.EtabPayeur_Id"
        ' GROUP_CONCAT folds all group labels of a host into the single Groupes_Libs value, so
        ' each host stays on one row despite belonging to several groups.
        QueryHote &= "   LEFT JOIN (SELECT Hote_Id, GROUP_CONCAT(COALESCE(Groupe_Lib,'')) AS Groupes_Libs FROM TSF_GroupeHote INNER JOIN TSF_Groupe USING (Groupe_Id) GROUP BY Hote_Id) AS Groupes ON Groupes.Hote_Id = TSF_Hote.Hote_Id"
        QueryHote &= "   LEFT JOIN (TSC_HoteTarif INNER JOIN TSC_Tarif ON (TSC_Tarif.Tarif_Id = TSC_HoteTarif.Tarif_Id AND TSC_Tarif.Appli_Id = " & 1 & ")) ON TSC_HoteTarif.Hote_Id = TSF_Hote.Hote_Id "

        ' Only hosts of the imported type, in the imported establishment and not deleted are
        ' candidates. Every later lookup runs against this in-memory set, not the database.
        QueryHote &= " WHERE TSF_Hote.Hote_Elecom = " & oImport.TypeHote
        QueryHote &= " AND TSF_Hote.Etab_Id = " & oImport.Etab
        QueryHote &= " AND TSF_Hote.Hote_Supprime = " & False

        ' On failure only the message is shown. No row is processed and the counters are left as
        ' they were.
        If Not BDD.ExecuteSelect(QueryHote, "Hote", dsBDD) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else

            ' Makes the DataTable.Select filters below ignore case, so NOM_PRENOM and identifier
            ' comparisons match regardless of letter case.
            dsBDD.Tables("Hote").CaseSensitive = False

            For Each rSelect In rowsPreview

                ' Rows lacking a last or first name are neither inserted nor matched, but they
                ' still advance the progress bar.
                If Not rSelect("hote_elenom").Equals(DBNull.Value) AndAlso Not rSelect("hote_elepre").Equals(DBNull.Value) Then
                    If Not fMain Is Nothing Then
                        fMain.StatusBarTexte = rSelect("hote_elenom").ToString.Trim & " " & rSelect("hote_elepre").ToString.Trim
                    End If

                    ' --------------- Si c'est une insertion, on insert ---------------
                    If oImport.TypeMaj = TypeMaj.Insert Then
                        ' In pure insert mode no lookup is done: every row becomes a new record.
                        If InsertRowPreview(rSelect, StatusFiche.Nouvelle) Then
                            cptFiche.Insert = cptFiche.Insert + 1
                            If Not fMain Is Nothing Then
                                fMain.ActualiserCompteurPreview()
                            End If
                        End If
                    Else ' --------------- Si c'est une modif ---------------


                        rowsBDD = Nothing
                        ' Si un champs d'identification à une valeur
                        rowsBDD = Nothing

#Region " Definition des criteres "

                        cleCriteria = ""
                        Dim fileTag As String
                        ' The identification criterion is built only when an identification field
                        ' is configured and the row has a non-blank value in it. Otherwise
                        ' cleCriteria stays empty, which later also disables the homonym
                        ' exclusions.
                        If (Not oImport.ChampIdentification = "") AndAlso Not IsDBNull(rSelect(oImport.ChampIdentification)) AndAlso Not rSelect(oImport.ChampIdentification).ToString.Trim.Length = 0 Then
                            cleCriteria = oImport.ChampIdentification & " = "
                            ' The matricule is left-padded to five digits, so "123" in the file is
                            ' compared as "00123".
                            If oImport.ChampIdentification.ToUpper = "HoteInfos_Elenoet".ToUpper Then
                                ' Correctif Bug matricule pad left
                                cleCriteria &= ToTxtBDD(rSelect(oImport.ChampIdentification).ToString.Trim.PadLeft(5, "0"))
                            Else
                                cleCriteria &= ToTxtBDD(rSelect(oImport.ChampIdentification))
                            End If

                            rowsBDD = dsBDD.Tables("Hote").Select(cleCriteria)
                        End If

#End Region

#Region "Recherche de l'hote"

                        ' Name matching is the fallback whenever the identifier found no host or
                        ' more than one.
                        If rowsBDD Is Nothing OrElse rowsBDD.Length <> 1 Then
                            Dim newTxt As String = rSelect("hote_elenom").ToString

                            If newTxt.Length > 25 Then
                                newTxt = newTxt.Substring(0, 25)
                            End If

                            ' ........................ Matching sur nom prénom exacts ........................
                            If rSelect("Hote_Elepre").ToString.Trim.Length >= 7 Then
                                ' The last name is cut to 25 characters and the first name to 7,
                                ' mirroring the SQL key. For example, "ABC" and "DEFGHIJKL" give
                                ' "ABCDEFG" before NoSpecialChar.
                                CriteriaNomPrenom = NoSpecialChar(newTxt.Trim & rSelect("hote_elepre").ToString.Trim.Substring(0, 7), False)
                            Else
                                CriteriaNomPrenom = NoSpecialChar(newTxt.Trim & rSelect("hote_elepre").ToString.Trim, False)
                            End If
                            rowsBDD = dsBDD.Tables("Hote").Select("NOM_PRENOM = '" & CriteriaNomPrenom & "'")
#End Region

#Region "Gestion des doublons"

                            Dim CriteriaParPass As String
                            Try
                                ' On exclut les fiches dont le champ d'identification differe de celui de la ligne importee
                                CriteriaParPass = ""

                                ' Candidates that carry a different identifier are collected in
                                ' CriteriaParPass for exclusion. The candidate's criterion string
                                ' is built exactly like cleCriteria, so a file value "00123"
                                ' against a stored "00456" excludes that Hote_Id.
                                If (Not oImport.ChampIdentification = "") AndAlso rowsBDD IsNot Nothing AndAlso rowsBDD.Length > 0 AndAlso cleCriteria.Length > 0 AndAlso rowsBDD(0).Table.Columns.Contains(oImport.ChampIdentification) Then
                                    For Each row As DataRow In rowsBDD

                                        If Not IsDBNull(row(oImport.ChampIdentification)) AndAlso Not row(oImport.ChampIdentification).ToString.Trim.Length = 0 Then
                                            fileTag = oImport.ChampIdentification & " = "
                                            If oImport.ChampIdentification.ToUpper = "HoteInfos_Elenoet".ToUpper Then
                                                ' Correctif Bug matricule pad left
                                                fileTag &= ToTxtBDD(row(oImport.ChampIdentification).ToString.Trim.PadLeft(5, "0"))
                                            Else
                                                fileTag &= ToTxtBDD(row(oImport.ChampIdentification))
                                            End If

                                            ' Candidates with a blank identifier are not excluded,
                                            ' since a missing value cannot contradict the file.
                                            If fileTag.CompareTo(cleCriteria) <> 0 Then
                                                If CriteriaParPass.Length > 0 Then CriteriaParPass &= ","
                                                CriteriaParPass &= row("Hote_Id")
                                            End If
                                        End If


                                    Next
                                End If

                                ' On exclut les fiches dont la date de naissance differe de celle de la ligne importee
                                If rowsBDD IsNot Nothing AndAlso rowsBDD.Length > 0 AndAlso cleCriteria.Length > 0 AndAlso rSelect.Table.Columns.Contains("Hote_Naissance") AndAlso dsBDD.Tables("Hote").Columns.Contains("Hote_Naissance") Then

                                    Dim dateNewHote As Date
                                    Dim datePasse As Date

                                    ' A second exclusion pass drops candidates whose parseable
                                    ' birth date differs from the imported one. It only runs when
                                    ' both dates parse.
                                    If SiDbNull(rSelect("Hote_Naissance"), RetourDbNull.ChaineVide) <> String.Empty Then
                                        If Date.TryParse(rSelect("Hote_Naissance"), dateNewHote) Then

                                            For Each row As DataRow In rowsBDD
                                                If Not IsDBNull(row("Hote_Naissance")) AndAlso Not row("Hote_Naissance").ToString.Trim.Length = 0 Then


                                                    If Date.TryParse(row("Hote_Naissance"), datePasse) Then
                                                        If Date.Compare(dateNewHote, datePasse) <> 0 Then
                                                            If CriteriaParPass.Length > 0 Then CriteriaParPass &= ","
                                                            CriteriaParPass &= row("Hote_Id")
                                                        End If
                                                    End If


                                                End If

                                            Next
                                        End If
                                    End If
                                End If
                                ' The name lookup is rerun without the excluded Hote_Id values.
                                ' Any exception in this block is swallowed, leaving rowsBDD as the
                                ' raw name matches.
                                If CriteriaParPass.Length > 0 Then
                                    rowsBDD = dsBDD.Tables("Hote").Select("NOM_PRENOM = '" & CriteriaNomPrenom & "' AND Hote_Id NOT IN (" & CriteriaParPass & ")")
                                End If

                            Catch ex As Exception

                            End Try
#End Region

#Region "Updade de l'hote"
                            ' Even with a single name match, an exact padded matricule match takes
                            ' precedence when it identifies exactly one host.
                            If rowsBDD.Length = 1 Then
                                'MAJ des lignes trouvés oui avec un seul element
                                If dsBDD.Tables("Hote").Columns.Contains("HoteInfos_Elenoet") AndAlso rSelect.Table.Columns.Contains("HoteInfos_Elenoet") Then
                                    Dim tmp() As DataRow = dsBDD.Tables("Hote").Select("HoteInfos_Elenoet='" & rSelect("HoteInfos_Elenoet").ToString.Trim.PadLeft(5, "0") & "'")
                                    If tmp.Length = 1 Then
                                        rowsBDD = tmp
                                    End If
                                End If
                            End If

#Region "gestion affien des homonyme"
                            ' If toucefois plusieur element avec le meme nom_prenom 
                            '   ........... difference sur la date naissance ..........
                            ' 
                            If rowsBDD.Length > 1 AndAlso dsBDD.Tables("Hote").Columns.Contains("Hote_Naissance") AndAlso rSelect.Table.Columns.Contains("Hote_Naissance") AndAlso Not IsDBNull(rSelect("Hote_Naissance")) Then
                                'Meme nom prenom dans deux restos
                                Dim dateNewHote As Date = Nothing

                                If Date.TryParse(rSelect("Hote_Naissance"), dateNewHote) Then
                                    Dim tmp As DataRow() = Nothing
                                    For Each row As DataRow In rowsBDD
                                        If Not IsDBNull(row("Hote_Naissance")) Then
                                            If row("Hote_Naissance") = dateNewHote Then
                                                If tmp Is Nothing Then
                                                    tmp = New DataRow() {row}
                                                Else
                                                    ' Plusieurs fiches avec la meme date de naissance : pas de critere discriminant
                                                    tmp = Nothing
                                                    Exit For
                                                End If
                                            End If
                                        End If
                                    Next
                                    If Not tmp Is Nothing Then
                                        rowsBDD = tmp
                                    End If

                                End If

                            End If
#End Region

#End Region

                        End If

                        ' ----------------------- Si c'est un update ou UpdateInsert, et si on a trouvÈ une seule ligne -------------------
                        ' si si, on insert ou update dans la base
                        ' sinon, on memorise les doublons

                        If Not InsertOrUpdate(rSelect, rowsBDD) Then
                            'ajout dans les doublons 
                            Try

                                MemoDoublon(rowsBDD)
                            Catch
                            End Try
                        End If
                    End If
                End If

                ' Each processed row adds 100 divided by the total row count, for example 0.5 per
                ' row for 200 rows.
                progress += 100 / dtSourceTemp.Rows.Count
                If Not fMain Is Nothing Then
                    If Not fMain.ProgressBar Is Nothing Then
                        fMain.ProgressBar.Position = progress
                    End If
                End If
                ' DoEvents keeps the window responsive and lets a key handler set EscapeDown. The
                ' wait cursor is restored because message pumping can reset it.
                Application.DoEvents()
                Cursor.Current = Curseur(Curseurs.Attente)

                If Not EscapeDown Then
                    Continue For
                Else
                    ' Answering No clears the flag and resumes with the next row. Yes stops the
                    ' loop but still runs the Carte2 preparation and the counter update below.
                    Select Case MessageBox.Show("Arrêter le traitement en cours ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        Case DialogResult.Yes
                            Exit For
                        Case Else
                            EscapeDown = False
                    End Select
                End If
            Next

            ' PreparerCarte2 runs only when the second card column is part of the import.
            If oImport.ListFieldsSelect.Contains("Hote_Carte2") Then
                ' Maj la table import carteid 2 avec les hote_id équivalents
                oImport.PreparerCarte2()
            End If

            ' Loaded hosts minus recognised rows. For example, 500 hosts with 480 recognised gives
            ' 20 not recognised.
            cptFiche.NonReconnue = dsBDD.Tables("Hote").Rows.Count - cptFiche.Update
        End If

        Cursor.Current = Curseur(Curseurs.Defaut)

    End Sub
    ''' <summary>
    ''' Returns the source rows matching the division and regime selections. An empty filter makes
    ''' DataTable.Select return every row.
    ''' </summary>
    Private Function EpureFile(ByVal dt As DataTable, ByVal lstDivisionSelect As String, ByVal lstRegimeSelect As String) As DataRow()
        Dim stFilter As String = ""
        If oImport.ListFieldsSelect.Contains("Division_Divcod") AndAlso Not lstDivisionSelect = "***Pas de selection***" Then
            ' The comma-separated selection becomes a quoted list. For example, "A,B" gives
            ' Division_Divcod In ('A','B').
            stFilter = "Division_Divcod In ('" & lstDivisionSelect.Replace(",", "','") & "')"
            ' Ajout du filtre sur le code division : non rensegné + *vide* (car parfois la division correspond à la seule chaine de caractère)
            If stFilter.IndexOf(" Sans division") > -1 Then
                stFilter = stFilter.Replace(" Sans division", "")
                stFilter = "(" & stFilter & " OR Division_Divcod Is Null)"
            End If
        End If
        If oImport.ListFieldsSelect.Contains("Regime_Lib") AndAlso Not lstRegimeSelect = "***Pas de selection***" Then

            If Not stFilter = String.Empty Then stFilter &= " AND "
            ' The regime list is inserted as given, so the caller must already supply quoted
            ' values. Rows with a blank regime label are always kept.
            stFilter &= "(Regime_Lib In (" & lstRegimeSelect & ") OR Trim(Regime_Lib) = '')"
        End If
        Return dt.Select(stFilter)
    End Function

    ''' <summary>
    ''' The duplicate counter grows by one per imported row, while every candidate Hote_Id of that
    ''' row is appended to ListeHoteDoublon.
    ''' </summary>
    Private Sub MemoDoublon(ByVal lignesDoublons As DataRow())
        cptFiche.Doublon = cptFiche.Doublon + 1
        If fMain IsNot Nothing Then
            fMain.ActualiserCompteurPreview()
        End If
        For Each dr As DataRow In lignesDoublons
            If Not ListeHoteDoublon = String.Empty Then ListeHoteDoublon &= ", "
            ListeHoteDoublon &= dr("Hote_Id")
        Next
    End Sub
    ''' <summary>
    ''' Returns True when zero or one host was found, whether or not a preview row was actually
    ''' added. Returns False only for several hosts, leaving the duplicate handling to the caller.
    ''' </summary>
    Private Function InsertOrUpdate(ByVal CurentRowPreview As DataRow, ByVal RowsBDD() As DataRow) As Boolean
        'Nombre de donnee trouvé en base soit 0 ligne soit une seul ligne 
        ' si plus d'une ligne : doublon, pas de traitement

        If RowsBDD.Length = 0 Then
            ' No match only creates a new record in UpdateInsert mode. In plain update mode the
            ' row is silently dropped.
            If oImport.TypeMaj = TypeMaj.UpdateInsert Then
                ' Si la fiche n'est pas à jour et que le type de MAJ ne concerne pas les Insertions alors pas d'insertion
                If InsertRowPreview(CurentRowPreview, StatusFiche.Nouvelle) Then
                    cptFiche.Insert = cptFiche.Insert + 1
                    If fMain IsNot Nothing Then
                        fMain.ActualiserCompteurPreview()
                    End If
                End If
            End If
        ElseIf RowsBDD.Length = 1 Then
            '1 Seule fiche trouvé en base
            If InsertRowPreview(CurentRowPreview, StatusFiche.Reconnue, RowsBDD(0).Item("Hote_Id"), RowsBDD(0).Item("Hote_Elecom"), RowsBDD(0).Item("Regime_Id"), RowsBDD(0).Item("Hote_Mode"), RowsBDD(0).Item("Tarif_Id")) Then
                cptFiche.Update = cptFiche.Update + 1
                If Not fMain Is Nothing Then
                    fMain.ActualiserCompteurPreview()
                End If
                If Not ListeHoteReconnu = String.Empty Then ListeHoteReconnu &= ", "
                ListeHoteReconnu &= RowsBDD(0).Item("Hote_Id")
            End If
        Else
            ' Plusieur Fiche 
            Return False
        End If
        Return True
    End Function

#End Region

End Module
