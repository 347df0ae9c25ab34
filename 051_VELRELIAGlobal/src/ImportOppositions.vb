Imports VELRELIA.Data
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.[Global]

''' <summary>
''' Collects bans in memory through AjouterOppositionDansTable, matching each one against pupils
''' loaded once by the constructor, then writes them all through InsererOppositions.
''' </summary>
Public Class ImportOppositions
    Private _dtImportOppositions As DataTable = Nothing
    Private _dsElevesPotentiels As DataSet = Nothing

    Private _Etab_Id As Integer = Nothing
    ''' <summary>
    ''' The pupil list is loaded only in the constructor, so changing Etab_Id afterwards does not
    ''' change which pupils can be matched.
    ''' </summary>
    Public Property Etab_Id() As Integer
        Get
            Return _Etab_Id
        End Get
        Set(ByVal Value As Integer)
            _Etab_Id = Value
        End Set
    End Property

    ' Constructeur de la classe ImportOppositions
    '   Settings : EtabId (établissement concerné, 0 pour tous les établissements autorisés)
    Public Sub New(Optional ByVal EtabId As Integer = 0)
        _Etab_Id = EtabId

        ' The table must exist before any row is added, and pupils must be loaded before any
        ' match; the constructor throws if the pupil query fails.
        InitialiserTableImportOppositions()

        ' Charger la table contenant la liste des élèves pouvant être concernés par les oppositions à importer
        RemplirTableElevesPotentiels()
    End Sub

    ' Ajouter une opposition potentielle à TSF_Opposition
    '   Settings : sExplicationEleveNonTrouve (en cas d'impossibilité de retrouver l'élève ou d'ambiguïté, texte explicatif pour l'utilisateur)
    '               Hote_Elenom, Hote_Elepre, Hote_Naissance, Hote_Id (TSF_Hote), HoteInfos_Ine, HoteInfos_Identifiant (TSF_HoteInfos), Division_Divcod (TSF_Division)
    '               Jour, Motif, Appli, Usage (TSF_Opposition)
    Public Function AjouterOppositionDansTable(ByRef sExplicationEleveNonTrouve As String, _
        ByVal Hote_Elenom As String, ByVal Hote_Elepre As String, Optional ByVal HoteInfos_Ine As String = "", Optional ByVal HoteInfos_Identifiant As String = "", Optional ByVal Division_Divcod As String = "", Optional ByVal Hote_Naissance As Date = Nothing, Optional ByVal Hote_Id As Integer = 0, Optional ByVal Jour As Date = Nothing, Optional ByVal Motif As String = "", Optional ByVal Appli As [Global].Appli = [Global].Appli.Self, Optional ByVal Usage As [Global].Usage = [Global].Usage.Dejeuner) As Boolean

        Dim pbOk As Boolean

        Dim drNew As DataRow

        ' Créer une nouvelle ligne dans la table
        drNew = _dtImportOppositions.NewRow
        drNew.Item("Hote_Elenom") = Hote_Elenom
        drNew.Item("Hote_Elepre") = Hote_Elepre
        drNew.Item("HoteInfos_Ine") = HoteInfos_Ine
        drNew.Item("HoteInfos_Identifiant") = HoteInfos_Identifiant
        drNew.Item("Division_Divcod") = Division_Divcod
        drNew.Item("Hote_Naissance") = Hote_Naissance
        drNew.Item("Hote_Id") = Hote_Id
        ' An omitted Jour keeps the default date value, which equals this literal, so the ban
        ' falls on today's date.
        drNew.Item("Jour") = IIf(Jour = #12:00:00 AM#, Now.Date, Jour)
        drNew.Item("Motif") = Motif
        drNew.Item("Appli") = Appli
        drNew.Item("Usage") = Usage

        ' RETROUVER L'ID EN BASE DE DONNEES DE L'ELEVE CONCERNE PAR L'OPPOSITION A IMPORTER SI CELA EST POSSIBLE
        pbOk = True

        ' A Hote_Id above zero supplied by the caller skips all matching and is used as given,
        ' without checking the pupil list.
        If drNew.Item("Hote_Id") <= 0 Then
            drNew.Item("Hote_Id") = TrouverEleveId(drNew, sExplicationEleveNonTrouve)
        End If

        ' TrouverEleveId returns -1 when it cannot decide, leaving its reason in
        ' sExplicationEleveNonTrouve.
        pbOk = (drNew.Item("Hote_Id") > 0)

        ' LA LIGNE POUVANT ETRE AJOUTEE, VERIFIER QUE CELA NE CORRESPONDRAIT PAS A UN DOUBLON
        If pbOk Then
            ' On vérifie si la ligne dans un doublon seulement lorsqu'on est sûr du Hote_Id en raison des risques d'erreur

            sExplicationEleveNonTrouve = ""

            ' On regarde si la ligne correspond un doublon
            '   Pour cela, chercher une ligne avec le même Id élève
            '       parmi les lignes trouvées, s'il existe une ligne possédant la même Date et le même Usage alors il y a doublon
            For Each drCur As DataRow In _dtImportOppositions.Select("Hote_Id = " & drNew.Item("Hote_Id"))
                ' A duplicate is the same pupil, day and Usage; Motif and Appli are not compared,
                ' so the first row added is kept.
                If drCur.Item("Jour") = drNew.Item("Jour") AndAlso drCur.Item("Usage") = drNew.Item("Usage") Then
                    pbOk = False
                    Exit For
                End If
            Next
            ' Si la ligne n'est pas un doublon (si elle a passé avec succès les tests précédents) alors l'ajouter à la table
            If pbOk Then _dtImportOppositions.Rows.Add(drNew)

        End If

        ' False means either no pupil was matched (explanation filled) or the row duplicates one
        ' already added (explanation empty).
        Return pbOk


    End Function


    ' Insérer les oppositions potentielles dans la base de données
    ' Retour :  -1   -> Erreur généré par un élève ou la connexion à la BDD 
    '           0    -> Tout a fonctionné mais aucune opposition potentielle n'a été importée
    '           > 0  -> Retourne le nombre d'oppositions potentielles importées
    '   Settings: sRapport (explication de l'erreur)
    Public Function InsererOppositions(ByRef sRapport As String, Optional ByVal bSupprimerLesImportees As Boolean = True) As Integer
        ' Returns -1 on any failure, otherwise the number of rows inserted, 0 when nothing was
        ' added.
        Dim icnt As Integer = 0

        sRapport = ""

        Dim drLigne As DataRow = Nothing

        Try
            ' The deletion and every insert share this transaction, so a failure on any row rolls
            ' back the earlier rows and the deletion.
            CommencerTransaction(True)

            ' Supprimer toutes les oppositions importées existantes si cela a été demandé
            If bSupprimerLesImportees Then
                sRapport = SupprimerOppositionsImportees()
                ' A failed deletion returns -1 with the database message as the report, before any
                ' insert.
                If sRapport.Length > 0 Then Return (-1)
            End If

            ' drLigne is declared outside the loop so the handler can name the pupil whose insert
            ' failed.
            For Each drLigne In _dtImportOppositions.Rows
                InsertOpposition(drLigne)
                icnt += 1
            Next

            FinirTransaction(True)

        Catch ex As Exception
            If sRapport.Length > 0 Then sRapport += vbCrLf
            ' Reading the name is guarded separately so a failure there cannot hide ex.Message.
            Try
                If drLigne IsNot Nothing Then
                    sRapport += SiDbNull(drLigne.Item("Hote_Elenom"), RetourDbNull.ChaineVide)
                    sRapport += " " & SiDbNull(drLigne.Item("Hote_Elepre"), RetourDbNull.ChaineVide)
                    sRapport += " : "
                End If
            Catch
                ' ne rien faire
            End Try
            sRapport += ex.Message

            ' The count is discarded because the rollback undoes the rows already inserted.
            icnt = (-1)

            Try
                ' A rollback failure is appended rather than thrown, so the caller still gets -1
                ' and both messages.
                AnnulerTransaction(True)
            Catch ex1 As Exception
                sRapport += vbCrLf & ex1.Message
            End Try
        End Try

        Return icnt

    End Function

    ' Supprimer les oppositions générées par import
    '   Retour : message d'erreur, chaîne vide si c'est ok
    Public Function SupprimerOppositionsImportees() As String
        Dim lsSql As String

        ' Value 2 marks rows written by InsertOpposition and must stay equal to it. There is no
        ' establishment filter, so every imported ban is deleted whatever Etab_Id holds.
        lsSql = "DELETE FROM TSF_Opposition "
        lsSql &= " WHERE Opposition_Generer_Par = " & 2

        If Not BDD.ExecuteDelete(lsSql) Then
            Return BDD.ErrorMessage
        Else
            Return ""
        End If
    End Function


    ' Initialiser la table qui contiendra toutes les oppositions à importer 
    Private Sub InitialiserTableImportOppositions()
        ' Créer une table vide qui contiendra au fur et à mesure des appels à la fonction AjouterOppositionDansTable(...)
        '   toutes les oppositions à importer dans TSF_Opposition
        _dtImportOppositions = New DataTable("ImportOppositions")

        ' élève
        _dtImportOppositions.Columns.Add("Hote_Elenom", GetType(String))
        _dtImportOppositions.Columns.Add("Hote_Elepre", GetType(String))
        _dtImportOppositions.Columns.Add("HoteInfos_Ine", GetType(String))
        _dtImportOppositions.Columns.Add("HoteInfos_Identifiant", GetType(String))
        _dtImportOppositions.Columns.Add("Division_Divcod", GetType(String))
        _dtImportOppositions.Columns.Add("Hote_Naissance", GetType(Date))
        ' Hote_Id is Integer so it can be concatenated into the Select filter used for the
        ' duplicate test.
        _dtImportOppositions.Columns.Add("Hote_Id", GetType(Integer))

        ' opposition
        _dtImportOppositions.Columns.Add("Jour", GetType(Date))
        _dtImportOppositions.Columns.Add("Motif", GetType(String))
        _dtImportOppositions.Columns.Add("Appli", GetType(Appli))
        ' Appli and Usage keep their enum types; the duplicate test compares Usage values.
        _dtImportOppositions.Columns.Add("Usage", GetType(Usage))

    End Sub


    ' Insérer une opposition nouvelle dans TSF_Opposition
    Private Sub InsertOpposition(ByVal dr As DataRow)
        ' Bit mask with one bit per used Borne, e.g. 3 gives 2^3 - 1 = 7; "^" yields a Double,
        ' written into the SQL as 7.
        Dim iApplisBorne As Integer = Variables.ListAppli(dr.Item("Appli")).Appli_Nb_Bornes_Used
        Dim sSql As String

        ' Insérer la raison dans la table correspondante si besoin
        InsertOppositionRaisonSiBesoin(dr.Item("Motif"))

        ' Créer la requête d'insertion dans TSF_Opposition
        sSql = "INSERT INTO TSF_Opposition "
        sSql += " (Opposition_Id, Hote_Id, Appli_Id, Groupe_Id, Opposition_Debut, Opposition_Fin, Opposition_Raison, Opposition_Usage, Opposition_Borne, Opposition_Generer_Par) "
        sSql += " VALUES ("
        sSql += " NextId('TSF_Opposition'), "   ' Opposition_Id
        sSql += dr.Item("Hote_Id") & ", "       ' Hote_Id
        sSql += dr.Item("Appli") & ", "         ' Appli_Id
        sSql += " Null, "                       ' Groupe_Id
        ' Start and end are both Jour, so each ban covers a single day.
        sSql += ToDateBDD(dr.Item("Jour").ToShortDateString) & ", "     ' Opposition_Debut
        sSql += ToDateBDD(dr.Item("Jour").ToShortDateString) & ", "     ' Opposition_Fin
        sSql += ToTxtBDD(dr.Item("Motif")) & ", "   ' Opposition_Raison
        sSql += dr.Item("Usage") & ", "             ' Opposition_Usage
        sSql += (2 ^ iApplisBorne) - 1 & ", "       ' Opposition_Borne
        ' Must equal the value SupprimerOppositionsImportees deletes, or the next import will not
        ' replace these rows.
        sSql &= 2                                   ' Opposition_Generer_Par
        sSql += ")"

        ' Exécuter la requête sSql
        If Not BDD.ExecuteInsert(sSql) Then Throw New Exception(BDD.ErrorMessage)


    End Sub

    ' Insérer une raison dans la table correspondante si besoin
    Private Sub InsertOppositionRaisonSiBesoin(ByVal sRaison As String)
        Dim sSql As String

        ' Inserts the label only when no row already has it, so a Motif repeated across many bans
        ' is stored once.
        sSql = "INSERT INTO TSF_OppositionRaison "
        sSql &= " SELECT NextId('TSF_OppositionRaison') As OppositionRaison_Id, "
        sSql &= ToTxtBDD(sRaison) & " As OppositionRaison_Libelle"
        sSql &= " WHERE NOT EXISTS ("
        sSql &= "   SELECT 1 FROM TSF_OppositionRaison "
        sSql &= "       WHERE OppositionRaison_Libelle = " & ToTxtBDD(sRaison) & ")"

        If Not BDD.ExecuteInsert(sSql) Then Throw New Exception(BDD.ErrorMessage)

    End Sub


    ' Rapatrier l'ensemble des élèves pouvant faire l'objet d'une opposition à importer
    ' Dans la table dsElevesPotentiels donc
    Private Sub RemplirTableElevesPotentiels()
        Dim sSql As String

        sSql = "  SELECT Hote_Elenom, "
        sSql += "        Hote_Elepre, "
        sSql += "        HoteInfos_Ine, "
        sSql += "        HoteInfos_Identifiant, "
        sSql += "        Division_Divcod, "
        sSql += "        Hote_Naissance, "
        sSql += "        Hote_Id, "
        ' Match key: surname followed by the first 7 characters of the first name, passed through
        ' NoSpecialChar; "DUPONT" and "Jean-Baptiste" give the input "DUPONTJean-Ba".
        ' TrouverEleveId must build its key the same way.
        sSql += "        NoSpecialChar(Hote_Elenom || Substring(Hote_Elepre From 1 For " & 7 & ")) As NOM_PRENOM "
        sSql += " FROM TSF_Hote"
        sSql += "   INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id"
        sSql += "   INNER JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        sSql += " WHERE Hote_Elecom = " & 0
        ' On ne sélectionne que les élèves qui n'ont pas été supprimés
        sSql += "   AND NOT Hote_Supprime"
        ' On ne sélectionne que les élèves qui ne sont pas sortants
        sSql += "   AND NOT Division_Sortante"
        ' Etab_Id 0 widens the search to every establishment in Autorisation.GetListEtab.
        If _Etab_Id > 0 Then
            sSql += " AND TSF_Hote.Etab_Id = " & _Etab_Id
        Else
            sSql += " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ")"
        End If


        ' Throws so a failed load aborts construction instead of leaving no pupil list.
        If Not BDD.ExecuteSelect(sSql, "ElevesPotentiels", _dsElevesPotentiels) Then
            Throw New Exception(BDD.ErrorMessage)
        End If

    End Sub


    ' Fonction permettant de retrouver l'Id de l'élève prenant part à une opposition parmi une liste potentielle
    Private Function TrouverEleveId(ByVal drImport As DataRow, ByRef sExplicationEleveNonTrouve As String) As Integer
        Dim bNePasUtiliserDrEleve2 As Boolean

        Dim drEleve1, drEleve2 As DataRow
        Dim dtNaissance As Date
        Dim rowEleveFound() As DataRow

        ' Init variables élève
        Dim sNom As String = drImport.Item("Hote_Elenom")
        Dim sNomPrenom As String
        Dim sPrenom As String = drImport.Item("Hote_Elepre")
        ' AjouterOppositionDansTable sets every column, so none is DBNull here; an omitted birth
        ' date is the default date, tested below as "<> Nothing".
        dtNaissance = drImport.Item("Hote_Naissance")
        Dim sIne As String = drImport.Item("HoteInfos_Ine")
        Dim sIdentifiant As String = drImport.Item("HoteInfos_Identifiant")
        Dim sCodeDivision As String = drImport.Item("Division_Divcod")

        ' Préparer le NOM_PRENOM
        If sPrenom.Length >= 7 Then
            sNomPrenom = NoSpecialChar(sNom & sPrenom.Substring(0, 7), False)
        Else
            sNomPrenom = NoSpecialChar(sNom & sPrenom, False)
        End If

        Dim drEleveFound As DataRow

        ' Test cherchant à retrouver l'élève grâce à son INE
        drEleve1 = Nothing
        ' An empty INE skips this test.
        If sIne.Length > 0 Then
            rowEleveFound = _dsElevesPotentiels.Tables(0).Select("HoteInfos_Ine = " & ToTxtBDD(sIne))

            ' Several pupils with one INE give no answer rather than a guess.
            If rowEleveFound.Length > 1 Then
                ' Il y a plusieurs élèves avec le même numéro INE, on ne peut conclure. Le fichier importé n'est surement
                ' pas actualisé
                sExplicationEleveNonTrouve = rowEleveFound.Length & " élèves ont actuellement ce même INE dans LorbeVo."
                Return -1

            ElseIf rowEleveFound.Length = 1 Then
                ' Il n'y a qu'un élève présent en base avec cet ine. On teste

                ' Accepter comme étant une même personne sur le critère de la date de naissance 
                '   uniquement si on a une date de naissance d'import
                '   et uniquement si l'élève en base a une date de naissance non null
                If Not IsDBNull(rowEleveFound(0).Item("Hote_Naissance")) AndAlso dtNaissance <> Nothing Then
                    ' 3 cas : 
                    '   - Même naissance OK
                    If rowEleveFound(0).Item("Hote_Naissance") = dtNaissance Then
                        sExplicationEleveNonTrouve = ""
                        Return rowEleveFound(0).Item("Hote_Id")

                    Else
                        ' - Même nom/prénom à 7 char OK
                        If sNomPrenom <> rowEleveFound(0).Item("NOM_PRENOM") Then
                            sExplicationEleveNonTrouve = "1 élève a le même INE mais ni la même date de naissance ni les mêmes nom/prénom."
                            Return (-1)
                        Else
                            sExplicationEleveNonTrouve = ""
                            Return rowEleveFound(0).Item("Hote_Id")
                        End If

                    End If

                Else
                    ' On est pas sûr d'avoir la date de naissance de l'élève actuel dans LorbeVo ou dans le fichier importé
                    ' Tester donc uniquement sur le nom et le prénom grâce aux premiers caractères
                    If sNom.Substring(0, 1) <> rowEleveFound(0).Item("Hote_Elenom").ToString.Substring(0, 1) OrElse sPrenom.Substring(0, 1) <> rowEleveFound(0).Item("Hote_Elepre").ToString.Substring(0, 1) Then
                        sExplicationEleveNonTrouve = "1 élève a le même INE mais pas les mêmes nom/prénom."
                        Return -1
                    Else
                        sExplicationEleveNonTrouve = ""
                        Return rowEleveFound(0).Item("Hote_Id")
                    End If

                End If

            End If

        End If

        ' Test cherchant à retrouver l'élève grâce à son NOM_PRENOM, puis à un critère parmi Hote_Naissance, HoteInfos_Ine, HoteInfos_Identifiant, Division_Divcod
        drEleve2 = Nothing
        bNePasUtiliserDrEleve2 = False
        ' Each candidate sharing the name key may become drEleve2; bNePasUtiliserDrEleve2 marks
        ' that several candidates exist and none is in the requested division.
        rowEleveFound = _dsElevesPotentiels.Tables(0).Select("NOM_PRENOM = " & ToTxtBDD(sNomPrenom))

        ' Parcourir la liste obtenue
        For Each drEleveFound In rowEleveFound

            ' With both birth dates present, a candidate needs the same birth date or, failing
            ' that, the same Identifiant; otherwise it is ignored without a message.
            If Not IsDBNull(drEleveFound.Item("Hote_Naissance")) AndAlso dtNaissance <> Nothing Then
                ' Tester sur la naissance
                If drEleveFound.Item("Hote_Naissance") = dtNaissance Then
                    ' Ok on a une même naissance, on vérifie que les autres critères ne sont pas positifs pour au contraire rejeter cette correspondance
                    If Not IsDBNull(drEleveFound.Item("HoteInfos_Ine")) AndAlso drEleveFound.Item("HoteInfos_Ine").ToString.Length > 0 Then
                        ' An INE or Identifiant conflict rejects only when both sides hold a
                        ' value.
                        If sIne.Length <> 0 Then
                            If sIne.CompareTo(drEleveFound.Item("HoteInfos_Ine")) <> 0 Then
                                sExplicationEleveNonTrouve = "1 élève a les mêmes nom/prénom et date de naissance mais pas le même INE."
                                Return (-1)
                            End If
                        End If
                    End If

                    If Not IsDBNull(drEleveFound.Item("HoteInfos_Identifiant")) AndAlso drEleveFound.Item("HoteInfos_Identifiant").ToString.Length > 0 Then
                        If sIdentifiant.Length <> 0 Then
                            If sIdentifiant.CompareTo(drEleveFound.Item("HoteInfos_Identifiant")) <> 0 Then
                                sExplicationEleveNonTrouve = "1 élève a les mêmes nom/prénom et date de naissance mais pas le même Identifiant."
                                Return (-1)
                            End If
                        End If
                    End If


                    ' Ca ne répond pas à ces critères là donc on memorise l'unique élève potentiellement encore présent répondant à ces criteres
                    '   S'il existe déjà un possible élève potentiellement encore présent, on n'a plus qu'à vérifier si la division est a prendre aussi en compte
                    If drEleve2 Is Nothing Then
                        drEleve2 = drEleveFound
                    Else
                        If sCodeDivision.Length > 0 Then ' On prend la division cod en compte
                            ' With division "3A" and a second candidate: both in 3A rejects; only
                            ' the new one in 3A replaces drEleve2 and clears the flag; neither in
                            ' 3A sets the flag; only drEleve2 in 3A keeps it.
                            If drEleve2.Item("Division_Divcod") = sCodeDivision AndAlso drEleveFound.Item("Division_Divcod") = sCodeDivision Then
                                sExplicationEleveNonTrouve = "Plusieurs élèves ont les mêmes nom/prénom et la même division."
                                Return (-1)

                            ElseIf drEleveFound.Item("Division_Divcod") = sCodeDivision Then
                                drEleve2 = drEleveFound
                                sExplicationEleveNonTrouve = ""
                                bNePasUtiliserDrEleve2 = False

                            ElseIf drEleve2.Item("Division_Divcod") <> sCodeDivision Then
                                sExplicationEleveNonTrouve = "Plusieurs élèves ont les mêmes nom/prénom mais aucun n'a la division demandée."
                                bNePasUtiliserDrEleve2 = True

                            End If
                        Else
                            ' Without a requested division the tie cannot be broken.
                            sExplicationEleveNonTrouve = "Plusieurs élèves ont les mêmes nom/prénom et date de naissance."
                            Return (-1)
                        End If
                    End If


                ElseIf Not IsDBNull(drEleveFound.Item("HoteInfos_Identifiant")) AndAlso drEleveFound.Item("HoteInfos_Identifiant").ToString.Length > 0 Then
                    If sIdentifiant.Length <> 0 AndAlso sIdentifiant.CompareTo(drEleveFound.Item("HoteInfos_Identifiant")) = 0 Then
                        ' Ok on a un même Identifiant
                        If drEleve2 Is Nothing Then
                            drEleve2 = drEleveFound

                        Else
                            If sCodeDivision.Length > 0 Then ' On prend la division cod en compte
                                If drEleve2.Item("Division_Divcod") = sCodeDivision AndAlso drEleveFound.Item("Division_Divcod") = sCodeDivision Then
                                    sExplicationEleveNonTrouve = "Plusieurs élèves ont les mêmes nom/prénom et la même division."
                                    Return (-1)

                                ElseIf drEleveFound.Item("Division_Divcod") = sCodeDivision Then
                                    drEleve2 = drEleveFound
                                    sExplicationEleveNonTrouve = ""
                                    bNePasUtiliserDrEleve2 = False

                                ElseIf drEleve2.Item("Division_Divcod") <> sCodeDivision Then
                                    sExplicationEleveNonTrouve = "Plusieurs élèves ont les mêmes nom/prénom mais aucun n'a la division demandée."
                                    bNePasUtiliserDrEleve2 = True

                                End If
                            Else
                                sExplicationEleveNonTrouve = "Plusieurs élèves ont les mêmes nom/prénom et Identifiant."
                                Return (-1)
                            End If
                        End If

                    End If

                End If

            Else
                ' Ca ne répond pas à ces critères là donc on ajoute à l'unique élève potentiellement encore présent répondant à ces criteres
                '   S'il existe déjà un possible élève potentiellement encore présent, on n'a plus qu'à vérifier si la division est a prendre aussi en compte
                If drEleveFound.Item("HoteInfos_Identifiant").ToString.Length > 0 AndAlso sIdentifiant.Length <> 0 Then
                    ' Cas où le Hote_Naissance n'est pas défini
                    If sIdentifiant.CompareTo(drEleveFound.Item("HoteInfos_Identifiant")) = 0 Then
                        ' With a birth date missing on either side, a candidate with an
                        ' Identifiant on both sides must share it and must not conflict on INE.
                        If Not IsDBNull(drEleveFound.Item("HoteInfos_Ine")) AndAlso drEleveFound.Item("HoteInfos_Ine").ToString.Length > 0 Then
                            If sIne.Length <> 0 AndAlso sIne.CompareTo(drEleveFound.Item("HoteInfos_Ine")) <> 0 Then
                                sExplicationEleveNonTrouve = "1 élève a les mêmes nom/prénom et Identifiant mais pas le même INE."
                                Return (-1)
                            End If
                        End If
                        If drEleve2 Is Nothing Then
                            drEleve2 = drEleveFound

                        Else
                            If sCodeDivision.Length > 0 Then ' On prend la division cod en compte
                                If drEleve2.Item("Division_Divcod") = sCodeDivision AndAlso drEleveFound.Item("Division_Divcod") = sCodeDivision Then
                                    sExplicationEleveNonTrouve = "Plusieurs élèves ont les mêmes nom/prénom et la même division."
                                    Return (-1)

                                ElseIf drEleveFound.Item("Division_Divcod") = sCodeDivision Then
                                    drEleve2 = drEleveFound
                                    sExplicationEleveNonTrouve = ""
                                    bNePasUtiliserDrEleve2 = False

                                ElseIf drEleve2.Item("Division_Divcod") <> sCodeDivision Then
                                    sExplicationEleveNonTrouve = "Plusieurs élèves ont les mêmes nom/prénom mais aucun n'a la division demandée."
                                    bNePasUtiliserDrEleve2 = True

                                End If
                            Else
                                sExplicationEleveNonTrouve = "Plusieurs élèves ont les mêmes nom/prénom et même Identifiant."
                                ' Unlike the other branches, this tie marks the candidate unusable
                                ' instead of returning, so the Identifiant lookup below still
                                ' runs.
                                bNePasUtiliserDrEleve2 = True
                            End If
                        End If
                    Else
                        ' The candidate is dropped but the loop continues; the message stays
                        ' unless a later match clears it.
                        sExplicationEleveNonTrouve = "1 élève a les mêmes nom/prénom mais pas le même Identifiant."
                    End If
                Else
                    ' With no Identifiant to compare, the name key alone makes a candidate.
                    If drEleve2 Is Nothing Then
                        drEleve2 = drEleveFound

                    Else
                        If sCodeDivision.Length > 0 Then ' On prend la division cod en compte
                            If drEleve2.Item("Division_Divcod") = sCodeDivision AndAlso drEleveFound.Item("Division_Divcod") = sCodeDivision Then
                                sExplicationEleveNonTrouve = "Plusieurs élèves ont les mêmes nom/prénom et la même division."
                                Return (-1)

                            ElseIf drEleveFound.Item("Division_Divcod") = sCodeDivision Then
                                drEleve2 = drEleveFound
                                sExplicationEleveNonTrouve = ""
                                bNePasUtiliserDrEleve2 = False

                            ElseIf drEleve2.Item("Division_Divcod") <> sCodeDivision Then
                                sExplicationEleveNonTrouve = "Plusieurs élèves ont les mêmes nom/prénom mais aucun n'a la division demandée."
                                bNePasUtiliserDrEleve2 = True

                            End If
                        Else
                            sExplicationEleveNonTrouve = "Plusieurs élèves ont les mêmes nom/prénom."
                            Return -1
                        End If
                    End If
                End If
            End If

        Next


        ' Tant qu'on a pas rencontré une valeur qui inhibe forcement notre élève potentiel on reste dans cette condition 
        If drEleve2 IsNot Nothing AndAlso Not bNePasUtiliserDrEleve2 Then
            ' Messages left by the loop are cleared only when a candidate is used.
            sExplicationEleveNonTrouve = ""
            Return drEleve2.Item("Hote_Id")
        End If

        ' Test cherchant à retrouver l'élève grâce à son Identifiant et potentiellement son INE
        If sIdentifiant.Length > 0 Then
            ' Reached when the name key gave no usable candidate, including when the division flag
            ' was set.
            rowEleveFound = _dsElevesPotentiels.Tables(0).Select("HoteInfos_Identifiant = " & ToTxtBDD(sIdentifiant))

            If rowEleveFound.Length > 1 Then
                ' Il y a plusieurs élèves avec le même Identifiant, on ne peut conclure. Le fichier importé n'est surement
                ' pas actualisé
                sExplicationEleveNonTrouve = rowEleveFound.Length & " élèves ont actuellement ce même Identifiant dans LorbeVo."
                Return -1

            ElseIf rowEleveFound.Length = 1 Then
                ' Il n'y a qu'un élève présent en base avec cette Identifiant. On teste

                ' Tester sur l'INE. S'il est différent alors c'est que ce n'est définitivement pas un même élève
                If Not IsDBNull(rowEleveFound(0).Item("HoteInfos_Ine")) AndAlso rowEleveFound(0).Item("HoteInfos_Ine").ToString.Length > 0 Then
                    ' An INE conflict rejects only when both INE values are present.
                    If sIne.Length <> 0 AndAlso sIne.CompareTo(rowEleveFound(0).Item("HoteInfos_Ine")) <> 0 Then
                        sExplicationEleveNonTrouve = "1 élève a le même Identifiant mais pas le même INE dans LorbeVo."
                        Return (-1)
                    End If
                End If

                ' Après ces tests on vérifie que même nom/prénom on tant que premiers caractères
                '   sinon, l'identifiant ne peut être valide et dans ce cas c'est plus que douteux,
                '   on retourne (-1) pour que l'utilisateur écarte de lui même la ligne concernée avec
                '   la possibilité de la sélectionner depuis la liste complète des élèves si tout claque
                If sNom.Substring(0, 1) <> rowEleveFound(0).Item("Hote_Elenom").ToString.Substring(0, 1) OrElse sPrenom.Substring(0, 1) <> rowEleveFound(0).Item("Hote_Elepre").ToString.Substring(0, 1) Then
                    sExplicationEleveNonTrouve = "1 élève a le même Identifiant mais pas les mêmes nom/prénom."
                    Return (-1)
                End If

                ' Si on a dépassé les tests précédents signifie qu'on a forcément un bon élève potentiel
                sExplicationEleveNonTrouve = ""
                Return rowEleveFound(0).Item("Hote_Id")

            End If

        End If

        ' Keeps any more specific reason set by the tests above.
        If sExplicationEleveNonTrouve.Length = 0 Then sExplicationEleveNonTrouve = "Aucun élève encore présent ne correspond dans LorbeVo."

        Return -1

    End Function
End Class
