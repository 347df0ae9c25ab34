' Builds and adjusts the in-memory "Eleves" table that holds student import rows, and reads values
' out of an export whose column names vary. InitialiserDonneesEleves must run first because it
' creates _Donnees, which InitialiserDonneesIban and DefinirResponsableFinancierEnResponsable1
' then use. The name helpers try a fixed series of column names in turn, so the same code reads
' exports whose guardian headers differ. DeplacerElevesEnClasseSortie calls
' GetNomDivisionSortanteCetteAnnee, creates that division in TSF_Division if it is missing, and
' then moves the matching TSF_Hote rows into it. GetRNESansLettreDepuisFichierEleves loads the
' student workbook into _dsEleves and takes one establishment code from it.
Imports VELRELIA.[Global]

Partial Public Class ImportDataSiecle

#Region "Membres privés"
#End Region

    ''' <summary>
    ''' Replaces _Donnees with a new DataSet, so any table or column added earlier, including the
    ''' IBAN columns, is lost; call it before InitialiserDonneesIban and before anything that
    ''' selects from "Eleves".
    ''' </summary>
    Private Sub InitialiserDonneesEleves()

        ' Création de la table contenant les données de import des élèves
        '----------------------------------------------------------------
        _Donnees = New DataSet("ImportSiecle")
        _Donnees.Tables.Add("Eleves")
        _Donnees.Tables("Eleves").Columns.Add("Hote_Id", GetType(Integer))
        _Donnees.Tables("Eleves").Columns.Add("Etab_Id", GetType(Integer))
        _Donnees.Tables("Eleves").Columns.Add("Division_Id", GetType(Integer))
        _Donnees.Tables("Eleves").Columns.Add("Regime_Id", GetType(Integer))
        _Donnees.Tables("Eleves").Columns.Add("Hote_Mode", GetType(Integer))
        _Donnees.Tables("Eleves").Columns.Add("Tarif_Id", GetType(Integer))
        _Donnees.Tables("Eleves").Columns.Add("HoteInfos_Id", GetType(Integer))
        _Donnees.Tables("Eleves").Columns.Add("Hote_Elenom_TS", GetType(String))
        _Donnees.Tables("Eleves").Columns.Add("Hote_Elepre_TS", GetType(String))
        ' The *_TS columns sit next to the same fields without the suffix, so a row can carry two
        ' values for name, first name and Elenoet.
        _Donnees.Tables("Eleves").Columns.Add("HoteInfos_Elenoet_TS", GetType(Integer))
        _Donnees.Tables("Eleves").Columns.Add("HoteProfil_Forfait_Module", GetType(Integer))
        _Donnees.Tables("Eleves").Columns.Add("NePasToucherARegime", GetType(Boolean))
        _Donnees.Tables("Eleves").Columns.Add("NePasToucherADivision", GetType(Boolean))
        ' Stored as a String. DefinirResponsableFinancierEnResponsable1 finds a student's row by
        ' matching this column against the export's ID_ELEVE_ETAB.
        _Donnees.Tables("Eleves").Columns.Add("ID_ELEVE_ETAB_SIECLE", GetType(String))
        _Donnees.Tables("Eleves").Columns.Add("Hote_Elenom", GetType(String))
        _Donnees.Tables("Eleves").Columns.Add("Hote_Elepre", GetType(String))
        _Donnees.Tables("Eleves").Columns.Add("Hote_Naissance", GetType(Date))
        _Donnees.Tables("Eleves").Columns.Add("Hote_Elesexe", GetType(String))
        _Donnees.Tables("Eleves").Columns.Add("Hote_Date_Sortie", GetType(Date))
        _Donnees.Tables("Eleves").Columns.Add("HoteInfos_Ine", GetType(String))
        _Donnees.Tables("Eleves").Columns.Add("HoteInfos_Elenoet", GetType(Integer))
        _Donnees.Tables("Eleves").Columns.Add("HoteInfos_Redoublant", GetType(Boolean))
        _Donnees.Tables("Eleves").Columns.Add("HoteInfos_Mail1", GetType(String))
        _Donnees.Tables("Eleves").Columns.Add("HoteInfos_Gsm", GetType(String))
        _Donnees.Tables("Eleves").Columns.Add("Division_Divcod", GetType(String))
        _Donnees.Tables("Eleves").Columns.Add("Regime_Lib", GetType(String))
        _Donnees.Tables("Eleves").Columns.Add("HoteInfos_Erenom", GetType(String))
        _Donnees.Tables("Eleves").Columns.Add("HoteInfos_Erepre", GetType(String))
        _Donnees.Tables("Eleves").Columns.Add("HoteInfos_Ereadr1", GetType(String))
        _Donnees.Tables("Eleves").Columns.Add("HoteInfos_Ereadr2", GetType(String))
        _Donnees.Tables("Eleves").Columns.Add("HoteInfos_Erecld", GetType(String))
        _Donnees.Tables("Eleves").Columns.Add("HoteInfos_Erelcom", GetType(String))
        _Donnees.Tables("Eleves").Columns.Add("HoteInfos_Tel_Dom", GetType(String))
        _Donnees.Tables("Eleves").Columns.Add("HoteInfos_Tel_Bur", GetType(String))
        _Donnees.Tables("Eleves").Columns.Add("HoteInfos_Gsm_Tuteur", GetType(String))
        _Donnees.Tables("Eleves").Columns.Add("HoteInfos_Mail2", GetType(String))
        ' The *_Bis columns repeat the guardian block above them for a second guardian. Mail1 and
        ' Gsm have no Bis partner, so the swap in DefinirResponsableFinancierEnResponsable1 leaves
        ' them alone.
        _Donnees.Tables("Eleves").Columns.Add("HoteInfos_Erenom_Bis", GetType(String))
        _Donnees.Tables("Eleves").Columns.Add("HoteInfos_Erepre_Bis", GetType(String))
        _Donnees.Tables("Eleves").Columns.Add("HoteInfos_Ereadr1_Bis", GetType(String))
        _Donnees.Tables("Eleves").Columns.Add("HoteInfos_Ereadr2_Bis", GetType(String))
        _Donnees.Tables("Eleves").Columns.Add("HoteInfos_Erecld_Bis", GetType(String))
        _Donnees.Tables("Eleves").Columns.Add("HoteInfos_Erelcom_Bis", GetType(String))
        _Donnees.Tables("Eleves").Columns.Add("HoteInfos_Tel_Dom_Bis", GetType(String))
        _Donnees.Tables("Eleves").Columns.Add("HoteInfos_Tel_Bur_Bis", GetType(String))
        _Donnees.Tables("Eleves").Columns.Add("HoteInfos_Gsm_Tuteur_Bis", GetType(String))
        _Donnees.Tables("Eleves").Columns.Add("HoteInfos_Mail2_Bis", GetType(String))

    End Sub

    ''' <summary>
    ''' Does nothing unless the student has exactly one export row and exactly one row in "Eleves".
    ''' When drSiecle's name and first name equal the second guardian's, the primary and *_Bis
    ''' guardian columns are exchanged, so the person in drSiecle ends up in the primary columns.
    ''' </summary>
    Private Sub DefinirResponsableFinancierEnResponsable1(ByVal drSiecle As DataRow, ByVal rowsSiecleEleve() As DataRow)

        ' DANS CERTAINES CDC, LES COORDONNES SONT RENSEIGNES POUR LE RESPONSABLE 2,
        ' ALORS QUE LE RESPONSABLE FINANCIER EST LE RESPONSABLE 1 (=> DOUBLON POSSIBLE DANS LES COORDONNES)
        ' ON INVERSE ICI LES COORDONNES DU RESP 1 ET RESP 2, LORSQUE LES COORDONNES DU RESP2 SONT IDENTIQUES A CELLE DU RESP1
        '-----------------------------------------------------------------------------------------------------------------------
        If rowsSiecleEleve.Length = 1 Then
            Dim rowsEleve() As DataRow = Nothing
            Try
                ' The filter puts the value in without quotes, so a value the expression parser
                ' rejects raises an error. The Catch then repeats the lookup through
                ' Utils.SelectRowsFromDatatable, passing the same column and the value as a
                ' string.
                rowsEleve = _Donnees.Tables("Eleves").Select("ID_ELEVE_ETAB_SIECLE = " & rowsSiecleEleve(0)("ID_ELEVE_ETAB"))
            Catch ex As Exception
                rowsEleve = Utils.SelectRowsFromDatatable(_Donnees.Tables("Eleves"), "ID_ELEVE_ETAB_SIECLE", CStr(rowsSiecleEleve(0)("ID_ELEVE_ETAB")))
            End Try

            ' No match, or more than one match, leaves the table unchanged.
            If rowsEleve.Length = 1 Then
                Dim sSiecleNom, sSiecltPrenom, sStr As String
                ' Both values are trimmed and passed through RetaillerLongueurChampsTexte with 30,
                ' so they are in the same form as the stored *_Bis values they are compared with.
                sSiecleNom = RetaillerLongueurChampsTexte(drSiecle("NOM").ToString.Trim, 30)
                sSiecltPrenom = RetaillerLongueurChampsTexte(drSiecle("PRENOM").ToString.Trim, 30)

                ' Both the name and the first name must match. A match on the name alone does not
                ' trigger the swap.
                If sSiecleNom.CompareTo(rowsEleve(0)("HoteInfos_Erenom_Bis")) = 0 AndAlso sSiecltPrenom.CompareTo(rowsEleve(0)("HoteInfos_Erepre_Bis")) = 0 Then

                    ' Each pair below is swapped through sStr, and both sides are trimmed. A
                    ' DBNull cell becomes an empty string after the swap.
                    sStr = rowsEleve(0)("HoteInfos_Erenom_Bis").ToString.Trim
                    rowsEleve(0)("HoteInfos_Erenom_Bis") = rowsEleve(0)("HoteInfos_Erenom").ToString.Trim
                    rowsEleve(0)("HoteInfos_Erenom") = sStr

                    sStr = rowsEleve(0)("HoteInfos_Erepre_Bis").ToString.Trim
                    rowsEleve(0)("HoteInfos_Erepre_Bis") = rowsEleve(0)("HoteInfos_Erepre").ToString.Trim
                    rowsEleve(0)("HoteInfos_Erepre") = sStr

                    sStr = rowsEleve(0)("HoteInfos_Ereadr1_Bis").ToString.Trim
                    rowsEleve(0)("HoteInfos_Ereadr1_Bis") = rowsEleve(0)("HoteInfos_Ereadr1").ToString.Trim
                    rowsEleve(0)("HoteInfos_Ereadr1") = sStr

                    sStr = rowsEleve(0)("HoteInfos_Ereadr2_Bis").ToString.Trim
                    rowsEleve(0)("HoteInfos_Ereadr2_Bis") = rowsEleve(0)("HoteInfos_Ereadr2").ToString.Trim
                    rowsEleve(0)("HoteInfos_Ereadr2") = sStr

                    sStr = rowsEleve(0)("HoteInfos_Erecld_Bis").ToString.Trim
                    rowsEleve(0)("HoteInfos_Erecld_Bis") = rowsEleve(0)("HoteInfos_Erecld").ToString.Trim
                    rowsEleve(0)("HoteInfos_Erecld") = sStr

                    sStr = rowsEleve(0)("HoteInfos_Erelcom_Bis").ToString.Trim
                    rowsEleve(0)("HoteInfos_Erelcom_Bis") = rowsEleve(0)("HoteInfos_Erelcom").ToString.Trim
                    rowsEleve(0)("HoteInfos_Erelcom") = sStr

                    sStr = rowsEleve(0)("HoteInfos_Tel_Dom_Bis").ToString.Trim
                    rowsEleve(0)("HoteInfos_Tel_Dom_Bis") = rowsEleve(0)("HoteInfos_Tel_Dom").ToString.Trim
                    rowsEleve(0)("HoteInfos_Tel_Dom") = sStr

                    sStr = rowsEleve(0)("HoteInfos_Tel_Bur_Bis").ToString.Trim
                    rowsEleve(0)("HoteInfos_Tel_Bur_Bis") = rowsEleve(0)("HoteInfos_Tel_Bur").ToString.Trim
                    rowsEleve(0)("HoteInfos_Tel_Bur") = sStr

                    sStr = rowsEleve(0)("HoteInfos_Gsm_Tuteur_Bis").ToString.Trim
                    rowsEleve(0)("HoteInfos_Gsm_Tuteur_Bis") = rowsEleve(0)("HoteInfos_Gsm_Tuteur").ToString.Trim
                    rowsEleve(0)("HoteInfos_Gsm_Tuteur") = sStr

                    ' Mail2 is the last pair. The ten pairs are name, first name, the two address
                    ' lines, Erecld, Erelcom, home phone, work phone, guardian mobile and Mail2.
                    sStr = rowsEleve(0)("HoteInfos_Mail2_Bis").ToString.Trim
                    rowsEleve(0)("HoteInfos_Mail2_Bis") = rowsEleve(0)("HoteInfos_Mail2").ToString.Trim
                    rowsEleve(0)("HoteInfos_Mail2") = sStr

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Adds columns to the "Eleves" table that already exists. It fails if InitialiserDonneesEleves
    ''' has not created _Donnees, and calling it twice fails because Columns.Add rejects a column
    ''' name already in the table.
    ''' </summary>
    Private Sub InitialiserDonneesIban()

        ' MODIF 14/02/2011
        ' Nouvelles rubriques pour la gestion de l'IBAN
        '----------------------------------------------
        _Donnees.Tables("Eleves").Columns.Add("LieuCompens_Id", GetType(Integer))
        _Donnees.Tables("Eleves").Columns.Add("EtabPayeur_Id", GetType(Integer))
        _Donnees.Tables("Eleves").Columns.Add("HoteRib_Rib", GetType(String))
        _Donnees.Tables("Eleves").Columns.Add("HoteRib_Iban", GetType(String))
        _Donnees.Tables("Eleves").Columns.Add("HoteRib_Bic", GetType(String))
        _Donnees.Tables("Eleves").Columns.Add("HoteRib_Titulaire", GetType(String))
        _Donnees.Tables("Eleves").Columns.Add("EtabPayeur_Lib", GetType(String))

    End Sub

    ''' <summary>
    ''' Builds a matching key from the whole name plus at most the first seven characters of the
    ''' first name. For example, "MARTIN" and "Alexandre" give "MARTINAlexand", and "MARTIN" and
    ''' "Luc" give "MARTINLuc". NoSpecialChar is then applied with False.
    ''' </summary>
    Private Function GetNomPrenom(ByVal sNom As String, ByVal sPrenom As String) As String

        ' Pour faire un rapprochement de l'élève avec AstreGS et Siècle
        ' dans le cas ou le numéro national INE n'est pas renseigné,
        ' on détermine ici un code composé des 7 premiers caractères du nom et prénom
        '-----------------------------------------------------------------------------
        If sPrenom.Length >= 7 Then
            ' The length check avoids the exception Substring(0, 7) would raise for a first name
            ' shorter than seven characters.
            Return VELRELIA.Conversion.Convert.NoSpecialChar(sNom & sPrenom.Substring(0, 7), False)
        Else
            Return VELRELIA.Conversion.Convert.NoSpecialChar(sNom & sPrenom, False)
        End If

    End Function

    ''' <summary>
    ''' Exits when _TableEleves has no rows. Otherwise it makes sure this establishment has an
    ''' outgoing division for the current school year, creating it if needed, and sets Division_Id
    ''' on the selected TSF_Hote rows to that division.
    ''' </summary>
    Private Sub DeplacerElevesEnClasseSortie()

        ' La migration SIECLE <--> Astre sur les N niveaux s'arrete au N+1
        ' Les eleves du niveau terminal sont soit présent, soit romis
        ' Soit definitivement partis.
        ' On les sort donc en les déplaçants dans une classe spécifique (lc)
        '------------------------------------------------------------------------------------------
        If _TableEleves.Rows.Count = 0 Then Exit Sub
        Dim rcDS As New DataSet, iDivision_Id As Integer = 0
        ' Gives iDivision_Id by reference. It is 0 when no matching outgoing division exists, and
        ' the returned code is then the name to create.
        Dim sDivision_DivCod As String = GetNomDivisionSortanteCetteAnnee(iDivision_Id)

        If iDivision_Id = 0 Then

            ' Si la division sortante n'existe pas à l'etablissement, on la crée en automatique
            '----------------------------------------------------------------------------------
            If Not Variables.BDD.ExecuteSelect("SELECT NextId('TSF_Division')", "Division_Id", rcDS, False) Then Throw New Exception(Variables.BDD.ErrorMessage)
            ' The new key comes from the database's NextId('TSF_Division') query, read from the
            ' first cell of the result table named "Division_Id".
            iDivision_Id = CInt(rcDS.Tables("Division_Id").Rows(0).Item(0))

            ' The code is used as both Division_Divcod and Division_Lib, Niveau_Id is set to 10,
            ' and Division_Sortante is set to True. That flag is what lets
            ' GetNomDivisionSortanteCetteAnnee find this row on the next run instead of creating
            ' another one.
            Dim sSqlDivision As String = " INSERT INTO TSF_Division (Division_Id, Etab_Id, Niveau_Id, Division_Divcod, Division_Lib, Division_Sortante "
            sSqlDivision &= " ) VALUES ( "
            sSqlDivision &= iDivision_Id & ", "
            sSqlDivision &= _Etab_Id & ","
            sSqlDivision &= " 10,"
            sSqlDivision &= VELRELIA.Conversion.Convert.ToTxtBDD(sDivision_DivCod) & ","
            sSqlDivision &= VELRELIA.Conversion.Convert.ToTxtBDD(sDivision_DivCod) & ","
            sSqlDivision &= "True)"
            If Not Variables.BDD.ExecuteInsert(sSqlDivision, False) Then Throw New Exception(Variables.BDD.ErrorMessage)

        End If

        ' Every database failure in this method is turned into an exception that carries
        ' Variables.BDD.ErrorMessage, so the caller sees the error instead of a False result.
        Dim sSql As String = "  UPDATE TSF_Hote "
        sSql &= " SET Division_Id = " & iDivision_Id
        sSql &= " WHERE Etab_Id = " & _Etab_Id
        sSql &= "   AND Hote_Elecom = " & 0
        sSql &= "   AND Hote_Carte_Pass = False "
        ' Leaves out hosts already in any outgoing division, so students sent out in an earlier
        ' year keep their division and running the method again moves nobody twice.
        sSql &= "   AND Division_Id NOT IN (SELECT Division_Id FROM TSF_Division WHERE Division_Sortante = True) "
        If Not Variables.BDD.ExecuteUpdate(sSql, False) Then Throw New Exception(Variables.BDD.ErrorMessage)

    End Sub

    ' MODIF 13/02/2013
    ' La recupertation des données 'Siecle' se fait maintenant par le DataRow
    ' et non plus par un ordinal
    '------------------------------------------------------------------------
    Private Function GetNomDeFamilleReprLeg(ByVal drSiecle As DataRow, ByVal sChamp As String, ByVal bReprLeg2 As Boolean) As String

        ' Dans le fichier Siecle, les champs suffixés chaque par 2 et 3 correspondent
        ' à d'autres caractéristiques pour gerer d'eventuels triplets
        '---------------------------------------------------------------------
        If bReprLeg2 Then

            ' MODIF 17/03/2013 - NOUVELLE VERSION
            '---------------------------------------
            If drSiecle.Table.Columns.Contains(sChamp.Replace("Resp", "Autre Resp") & " ") Then
                ' Names with "Autre Resp" or "Autre Repr" plus a trailing space are tried first
                ' for the second guardian. For a sChamp such as "Nom Resp", the order is "Nom
                ' Autre Resp ", "Nom de famille Autre Resp ", "Nom de famille Autre Repr ", then
                ' "Nom Autre Repr ".
                Return UtiliserNomDeFamilleSaufSiNomDUsageRenseigne(drSiecle, sChamp.Replace("Resp", "Autre Resp") & " ").ToString.Trim
            ElseIf drSiecle.Table.Columns.Contains(sChamp.Replace("Nom", "Nom de famille").Replace("Resp", "Autre Resp") & " ") Then
                Return UtiliserNomDeFamilleSaufSiNomDUsageRenseigne(drSiecle, sChamp.Replace("Nom", "Nom de famille").Replace("Resp", "Autre Resp") & " ").ToString.Trim

            ElseIf drSiecle.Table.Columns.Contains(sChamp.Replace("Nom", "Nom de famille").Replace("Resp", "Autre Repr") & " ") Then
                Return UtiliserNomDeFamilleSaufSiNomDUsageRenseigne(drSiecle, sChamp.Replace("Nom", "Nom de famille").Replace("Resp", "Autre Repr") & " ").ToString.Trim
            ElseIf drSiecle.Table.Columns.Contains(sChamp.Replace("Resp", "Autre Repr") & " ") Then
                Return UtiliserNomDeFamilleSaufSiNomDUsageRenseigne(drSiecle, sChamp.Replace("Resp", "Autre Repr") & " ").ToString.Trim
            End If
            ' FIN MODIF 17/03/2013
            '------------------------------------------------------

        End If

        ' TEST - BUG 32302 : L'EXPORT DE SIECLE ATRE GESTION SCOLAIRE
        ' ET N'INTEGRE PAS LES ELEVES DISPOS DANS CE FICHIER SOURCE
        ' Sur les deux champs 'Nom de famille' et 'Nom d'usage',
        ' il faut importer le champ 'Nom d'usage' sauf si celui-ci est vide alors
        ' il faut dans ce cas importer le champ 'Nom de famille'
        '--------------------------------------------------------
        If drSiecle.Table.Columns.Contains(sChamp & If(bReprLeg2, " 2", " ")) Then
            ' If no earlier name matched, the suffix is " 2" for the second guardian and a single
            ' space for the first. Each suffix is tried with the plain name, the "Nom de famille"
            ' form and the "Repr" forms, in the order shown.
            Return UtiliserNomDeFamilleSaufSiNomDUsageRenseigne(drSiecle, sChamp & If(bReprLeg2, " 2", " ")).ToString.Trim
        ElseIf drSiecle.Table.Columns.Contains(sChamp.Replace("Nom", "Nom de famille") & If(bReprLeg2, " 2", " ")) Then
            Return UtiliserNomDeFamilleSaufSiNomDUsageRenseigne(drSiecle, sChamp.Replace("Nom", "Nom de famille") & If(bReprLeg2, " 2", " ")).ToString.Trim

        ElseIf drSiecle.Table.Columns.Contains(sChamp.Replace("Nom", "Nom de famille").Replace("Resp", "Repr") & If(bReprLeg2, " 2", " ")) Then
            Return UtiliserNomDeFamilleSaufSiNomDUsageRenseigne(drSiecle, sChamp.Replace("Nom", "Nom de famille").Replace("Resp", "Repr") & If(bReprLeg2, " 2", " ")).ToString.Trim
        ElseIf drSiecle.Table.Columns.Contains(sChamp.Replace("Resp", "Repr") & If(bReprLeg2, " 2", " ")) Then
            Return UtiliserNomDeFamilleSaufSiNomDUsageRenseigne(drSiecle, sChamp.Replace("Resp", "Repr") & If(bReprLeg2, " 2", " ")).ToString.Trim

        ElseIf drSiecle.Table.Columns.Contains(sChamp & If(bReprLeg2, " _1", " ")) Then
            ' For the first guardian, the " _1" branches test the same names as the branches above
            ' them. They only add new candidates when bReprLeg2 is True.
            Return UtiliserNomDeFamilleSaufSiNomDUsageRenseigne(drSiecle, sChamp & If(bReprLeg2, " _1", " ")).ToString.Trim
        ElseIf drSiecle.Table.Columns.Contains(sChamp.Replace("Nom", "Nom de famille") & If(bReprLeg2, " _1", " ")) Then
            Return UtiliserNomDeFamilleSaufSiNomDUsageRenseigne(drSiecle, sChamp.Replace("Nom", "Nom de famille") & If(bReprLeg2, " _1", " ")).ToString.Trim

        ElseIf drSiecle.Table.Columns.Contains(sChamp.Replace("Nom", "Nom de famille").Replace("Resp", "Repr") & If(bReprLeg2, " _1", " ")) Then
            Return UtiliserNomDeFamilleSaufSiNomDUsageRenseigne(drSiecle, sChamp.Replace("Nom", "Nom de famille").Replace("Resp", "Repr") & If(bReprLeg2, " _1", " ")).ToString.Trim
        ElseIf drSiecle.Table.Columns.Contains(sChamp.Replace("Resp", "Repr") & If(bReprLeg2, " _1", " ")) Then
            Return UtiliserNomDeFamilleSaufSiNomDUsageRenseigne(drSiecle, sChamp.Replace("Resp", "Repr") & If(bReprLeg2, " _1", " ")).ToString.Trim

        ElseIf drSiecle.Table.Columns.Contains(sChamp & " 1") Then
            Return UtiliserNomDeFamilleSaufSiNomDUsageRenseigne(drSiecle, sChamp & " 1").ToString.Trim
        ElseIf drSiecle.Table.Columns.Contains(sChamp.Replace("Nom", "Nom de famille") & " 1") Then
            Return UtiliserNomDeFamilleSaufSiNomDUsageRenseigne(drSiecle, sChamp.Replace("Nom", "Nom de famille") & " 1").ToString.Trim
        ElseIf drSiecle.Table.Columns.Contains(sChamp.Replace("Nom", "Nom de famille").Replace("Resp", "Repr") & " 1") Then
            Return UtiliserNomDeFamilleSaufSiNomDUsageRenseigne(drSiecle, sChamp.Replace("Nom", "Nom de famille").Replace("Resp", "Repr") & " 1").ToString.Trim
        Else
            ' The last fallback reads its column without checking it exists, so when none of the
            ' names are present the DataRow indexer raises an error instead of returning an empty
            ' name.
            Return UtiliserNomDeFamilleSaufSiNomDUsageRenseigne(drSiecle, sChamp.Replace("Resp", "Repr") & " 1").ToString.Trim
        End If

    End Function

    ''' <summary>
    ''' Applies only to a column name that contains "de famille". If the matching "d'usage" column
    ''' exists and holds non-blank text, that trimmed text wins. Otherwise the named column itself
    ''' is read, and it must exist.
    ''' </summary>
    Private Function UtiliserNomDeFamilleSaufSiNomDUsageRenseigne(ByVal drSiecle As DataRow, ByVal sChamp As String) As String

        ' TEST - BUG 32302 : L'EXPORT DE SIECLE ATRE GESTION SCOLAIRE
        ' ET N'INTEGRE PAS LES ELEVES DISPOS DANS CE FICHIER SOURCE
        ' Sur les deux champs 'Nom de famille' et 'Nom d'usage',
        ' il faut importer le champ 'Nom d'usage' sauf si celui-ci est vide alors
        ' il faut dans ce cas importer le champ 'Nom de famille'
        '--------------------------------------------------------
        If sChamp.Contains("de famille") AndAlso drSiecle.Table.Columns.Contains(sChamp.Replace("de famille", "d'usage")) Then
            ' A cell of only spaces counts as empty, so the "de famille" value is used instead.
            If drSiecle(sChamp.Replace("de famille", "d'usage")).ToString.Trim.Length > 0 Then
                Return drSiecle(sChamp.Replace("de famille", "d'usage")).ToString.Trim
            End If
        End If
        ' A DBNull cell gives an empty string through ToString.
        Return drSiecle(sChamp).ToString.Trim

    End Function

    ''' <summary>
    ''' A column found under its exact name is returned as is, with no "d'usage" check. Only the
    ''' "Nom de famille" fallback goes through the usage-name rule.
    ''' </summary>
    Private Function GetNomDeFamille(ByVal drSiecle As DataRow, ByVal sChamp As String) As String

        If drSiecle.Table.Columns.Contains(sChamp) Then
            Return drSiecle(sChamp).ToString.Trim

            ' TEST - BUG 32302 : L'EXPORT DE SIECLE ATRE GESTION SCOLAIRE
            ' ET N'INTEGRE PAS LES ELEVES DISPOS DANS CE FICHIER SOURCE
            ' Sur les deux champs 'Nom de famille' et 'Nom d'usage',
            ' il faut importer le champ 'Nom d'usage' sauf si celui-ci est vide alors
            ' il faut dans ce cas importer le champ 'Nom de famille'
            '--------------------------------------------------------
        Else
            ' Turns, for example, "Nom" into "Nom de famille". That column must exist, or the
            ' lookup fails.
            Return UtiliserNomDeFamilleSaufSiNomDUsageRenseigne(drSiecle, sChamp.Replace("Nom", "Nom de famille")).ToString.Trim

        End If

    End Function

    ''' <summary>
    ''' Same search order as GetNomDeFamilleReprLeg but without the "Nom de famille" forms, so it
    ''' suits fields other than surnames. The trailing space and the " 2", " _1" and " 1" suffixes
    ''' must match the export headers exactly, and Replace is case-sensitive.
    ''' </summary>
    Private Function GetReprLeg(ByVal drSiecle As DataRow, ByVal sChamp As String, ByVal bReprLeg2 As Boolean) As String

        ' Dans le fichier Siecle, les champs suffixés chaque par 2 et 3 correspondent
        ' à d'autres caractéristiques pour gerer d'eventuels triplets
        '---------------------------------------------------------------------
        If bReprLeg2 Then

            ' MODIF 17/03/2013 - NOUVELLE VERSION
            '---------------------------------------
            If drSiecle.Table.Columns.Contains(sChamp.Replace("Resp", "Autre Resp") & " ") Then
                ' For the second guardian, the "Autre" forms are tried first. If neither exists,
                ' the search goes on with the " 2" suffix below.
                Return drSiecle(sChamp.Replace("Resp", "Autre Resp") & " ").ToString.Trim
            ElseIf drSiecle.Table.Columns.Contains(sChamp.Replace("Resp", "Autre Repr") & " ") Then
                Return drSiecle(sChamp.Replace("Resp", "Autre Repr") & " ").ToString.Trim

            End If
            ' FIN MODIF 17/03/2013
            '------------------------------------------------------

        End If

        ' When bReprLeg2 is False the suffix is a single space, so "Tel Resp" is looked up as "Tel
        ' Resp ".
        If drSiecle.Table.Columns.Contains(sChamp & If(bReprLeg2, " 2", " ")) Then
            Return drSiecle.Item(sChamp & If(bReprLeg2, " 2", " ")).ToString.Trim
        ElseIf drSiecle.Table.Columns.Contains(sChamp.Replace("Resp", "Repr") & If(bReprLeg2, " 2", " ")) Then
            Return drSiecle.Item(sChamp.Replace("Resp", "Repr") & If(bReprLeg2, " 2", " ")).ToString.Trim

        ElseIf drSiecle.Table.Columns.Contains(sChamp & If(bReprLeg2, " _1", " ")) Then
            Return drSiecle.Item(sChamp & If(bReprLeg2, " _1", " ")).ToString.Trim
        ElseIf drSiecle.Table.Columns.Contains(sChamp.Replace("Resp", "Repr") & If(bReprLeg2, " _1", " ")) Then
            Return drSiecle.Item(sChamp.Replace("Resp", "Repr") & If(bReprLeg2, " _1", " ")).ToString.Trim

        ElseIf drSiecle.Table.Columns.Contains(sChamp & " 1") Then
            Return drSiecle.Item(sChamp & " 1").ToString.Trim
        Else
            ' Read without a Contains check, so a file with none of these headers raises from the
            ' DataRow indexer.
            Return drSiecle.Item(sChamp.Replace("Resp", "Repr") & " 1").ToString.Trim
        End If

    End Function

    ''' <summary>
    ''' Returns the outgoing division code for this school year and sets iDivisionSortante to its
    ''' Division_Id, or to 0 when it does not exist yet. All the establishment's divisions are read
    ''' once and matched in memory, ignoring case.
    ''' </summary>
    Private Function GetNomDivisionSortanteCetteAnnee(ByRef iDivisionSortante As Integer) As String

        Dim dsDivision As New DataSet, sDivision_DivCod, sStr As String
        Dim iEtab_Id As Integer
        ' Reset first so that every path that does not return a real division leaves the caller
        ' with 0.
        iDivisionSortante = 0

        sStr = "  SELECT Division_Id, Division_DivCod, Division_Sortante "
        sStr &= " FROM TSF_Division "
        sStr &= " WHERE Etab_Id = " & _Etab_Id
        If Not Variables.BDD.ExecuteSelect(sStr, "Division", dsDivision, False) Then Throw New Exception(Variables.BDD.ErrorMessage)

        iEtab_Id = _Etab_Id
        While (True)
            ' The code is "z", last year's two-digit year, "/", this year's two-digit year, "_",
            ' then the counter. With year digits 23 and 24 and Etab_Id 12, the candidate is
            ' "z23/24_12".
            sDivision_DivCod = "z" & Now.AddYears(-1).ToString("yy") & "/" & Now.ToString("yy") & "_" & iEtab_Id

            For Each rcDivision As DataRow In dsDivision.Tables("Division").Rows
                ' A division with this code that is not flagged as outgoing blocks the name. The
                ' counter then goes up and the loop starts again with, for example, "z23/24_13",
                ' until the code is free or belongs to an outgoing division.
                If rcDivision("Division_Divcod").ToString.ToUpper.CompareTo(sDivision_DivCod.ToUpper) = 0 Then
                    If CBool(rcDivision("Division_Sortante")) Then
                        iDivisionSortante = CInt(rcDivision("Division_Id"))
                        Return CStr(rcDivision("Division_Divcod"))
                    Else
                        iEtab_Id += 1
                        Continue While
                    End If
                End If
            Next

            ' Reached only when no division has the candidate code, so that code is free for
            ' DeplacerElevesEnClasseSortie to create.
            Exit While
        End While

        iDivisionSortante = 0
        Return sDivision_DivCod

    End Function

    ''' <summary>
    ''' Loads _FichierEleves_XLS into _dsEleves and takes one establishment code from the first
    ''' sheet. If two rows give different codes, it raises an error.
    ''' </summary>
    Private Function GetRNESansLettreDepuisFichierEleves() As Boolean
        Dim rcImport As DataRow

        ' Extrait les données du fichier Siecle export des élèves
        '------------------------------------------------------------
        Variables.fMain.SetStatusMessage("Analyse du fichier des élèves, veuillez patienter ...")
        Variables.fMain.Refresh()

        ' _dsEleves keeps the loaded workbook in a class field rather than a local variable.
        _dsEleves = VELRELIA.Conversion.Convert.FromXlsToDataset(_FichierEleves_XLS)

        For Each rcImport In _dsEleves.Tables(0).Rows

            ' Si on trouve une ligne avec un code structure renseigne
            ' On stocke le code structure
            '------------------------------------------------------------
            If rcImport("Code Structure").ToString.Trim.Length > 0 Then

                ' The presence test uses "Code Structure", but the value is built from "Num. Elève
                ' Etab".
                Dim sCodeStructure As String = rcImport("Num. Elève Etab").ToString.Trim
                ' A value longer than five characters loses its first five and is left-padded with
                ' zeros to six. For example, "12345678" becomes "678" and then "000678". Values of
                ' five characters or fewer are kept as they are.
                If sCodeStructure.Length > 5 Then
                    sCodeStructure = sCodeStructure.Substring(5)
                    sCodeStructure = sCodeStructure.PadLeft(6, "0"c)
                End If

                ' In Visual Basic, = "" is also true when _RNESansLettre is Nothing, so the first
                ' non-empty row sets the code whether or not the field was set beforehand.
                If _RNESansLettre = "" Then
                    _RNESansLettre = sCodeStructure
                Else
                    ' Mais on leve une exception s'il y a un multi RNE (cas a priori impossible, toujours verifier quand meme)
                    '-----------------------------------------------------------------------------------------------------------
                    If _RNESansLettre <> sCodeStructure Then
                        ' The message shows both differing codes and stops the import. Rows that
                        ' repeat the stored code are accepted without a message.
                        Throw New Exception("Ce fichier d'import comporte les informations de plusieurs" & vbCrLf & _
                                            "établissements (Codes RNE : " & _RNESansLettre & " et " & sCodeStructure & ")." & vbCrLf & vbCrLf & _
                                            "Cet outil ne permet pas de l'importer." & vbCrLf & vbCrLf & _
                                            "Veuillez contacter le support technique au 01.02.03.04.05" & vbCrLf & _
                                            "pour faire l'import Siècle en utilisant une autre méthode.")
                    End If
                End If

            End If
        Next

    End Function

End Class
