' Imports one row of the import table as a brand-new host record, writing the host and its related
' rows one after another through Variables.BDD. InsertFiche first validates the required numeric
' codes and builds the value list for TSF_Hote. It then reserves both identifiers and inserts
' TSF_HoteInfos before TSF_Hote, so the host row can store its info identifier. Further inserts
' and helper calls add the digital-space, SEPA, profile, memo, tariff, grid, bank, balance and aid
' rows, each gated by the selected fields, the columns of oImport._dtImportFinal or the import
' type. Any failing step jumps to one handler that logs the error and counts it in
' cptFiche.Erreur, while success counts in cptFiche.Insert.
Option Strict Off
Option Explicit On
Imports VELRELIA.[Global]

Imports VELRELIA.Ressources
Imports VELRELIA.Config
Imports VELRELIA.TSResto
Imports VELRELIA.Environnement
Imports VELRELIA.Conversion
Imports VELRELIA.Passe
Imports Infragistics.Win
Imports VELRELIA.Affichage
Imports VELRELIA.Securite
Imports VELRELIA.TSCompta

Partial Module modFunctions

#Region "Fonctions - Insertion"

    ''' <summary>
    ''' Returns True only once every step has succeeded. Steps run in a fixed order and processing
    ''' stops at the first False; nothing in this function removes rows already written by earlier
    ''' steps, so they remain when a later step fails.
    ''' </summary>
    Private Function InsertFiche(ByVal dr As DataRow, ByVal ListChamps As SelectField) As Boolean

        Dim strSql As String = String.Empty
        Dim status As Boolean
        Dim nomPrenom As String
        Dim strEvenement As String
        Dim sFields As String = String.Empty

        Dim ds As DataSet = Nothing
        Dim Hote_Id As Integer = 0
        Dim HoteInfos_Id As Integer = 0

        'Hote Familles
        nomPrenom = CStr(dr("Hote_Elenom") & " " & dr("Hote_Elepre"))

        'Hote Infos
        Dim f1_Elecom As String = String.Empty

        ' These three codes are required: an empty, null or non-integer value sends the row to
        ' ErrorHandler before any database work. For example, Hote_Mode = "A" fails, while " 2 "
        ' becomes "2".
        Dim sElecom As String = String.Empty
        Dim sRegime As String = String.Empty
        Dim sMode As String = String.Empty
        If Not TryGetEntierBDD(dr("Hote_Elecom"), sElecom) Then GoTo ErrorHandler
        If Not TryGetEntierBDD(dr("Regime_Lib"), sRegime) Then GoTo ErrorHandler
        If Not TryGetEntierBDD(dr("Hote_Mode"), sMode) Then GoTo ErrorHandler

        'Ajout du champ Hote_Elecom -> indique si la fiche est un Rep1 ou 2, Eleve ou parent
        f1_Elecom += sElecom & ", "

        ' f1_Elecom accumulates, in this exact order, the values for the TSF_Hote columns that
        ' follow Hote_Elepre, from Hote_Elecom to Hote_Carte2. Adding, removing or reordering a
        ' value here must be matched in the column list of the INSERT built further down.
        If (oImport.ListFieldsSelect.Contains("Division_Divcod")) Then
            ' A missing or empty division gives Null for a pupil (TypeHote.eleve) and the division
            ' looked up for " Inconnue" for any other host type. The same split applies when the
            ' column was not selected at all.
            If IsDBNull(dr("Division_Divcod")) OrElse dr("Division_Divcod").ToString() = String.Empty Then
                If dr("Hote_Elecom") = TypeHote.eleve Then
                    f1_Elecom += "Null, "
                Else
                    f1_Elecom += GetDivisionId(" Inconnue", oImport.Etab) & ", "
                End If
            Else
                f1_Elecom += GetDivisionId(dr("Division_Divcod"), oImport.Etab) & ", "
            End If
        Else
            If dr("Hote_Elecom") = TypeHote.eleve Then
                f1_Elecom += "Null, "
            Else
                f1_Elecom += GetDivisionId(" Inconnue", oImport.Etab) & ", "
            End If
        End If


        f1_Elecom += sRegime & ", "
        f1_Elecom += sMode & ", "
        f1_Elecom += oImport.Etab & ","

        ' An optional column that was not selected falls back to Null for dates and to an empty
        ' text for strings, so the number of values stays the same whatever fields were chosen.
        If oImport.ListFieldsSelect.Contains("Hote_Naissance") Then
            If IsDBNull(dr("Hote_Naissance")) OrElse dr("Hote_Naissance").ToString() = String.Empty Then
                f1_Elecom += "Null, "
            Else
                f1_Elecom += Convert.ToDateBDD(CStr(dr("Hote_Naissance"))) & ","

            End If
        Else
            f1_Elecom += "Null, "
        End If

        If (oImport.ListFieldsSelect.Contains("Hote_Elesexe")) Then
            f1_Elecom += Convert.ToTxtBDD(dr("Hote_Elesexe")) & ","
        Else
            f1_Elecom += Convert.ToTxtBDD("") & ","
        End If


        If (oImport.ListFieldsSelect.Contains("Hote_Pwd")) Then
            f1_Elecom += Convert.ToTxtBDD(dr("Hote_Pwd").ToString().Trim()) & ","
        Else
            f1_Elecom += Convert.ToTxtBDD("") & ","
        End If

        If (oImport.ListFieldsSelect.Contains("Hote_Photo")) Then
            f1_Elecom += Convert.ToTxtBDD(dr("Hote_Photo").ToString().Trim()) & ","
        Else
            f1_Elecom += Convert.ToTxtBDD("") & ","
        End If

        If (oImport.ListFieldsSelect.Contains("Hote_Carte")) Then
            ' The card number is kept only when it is present, non-blank and parses as a Long; it
            ' then fills Hote_Carte, and Codage.CoderCarte supplies Hote_Carte_Codee. Otherwise
            ' both columns get 0, e.g. "AB12" appends "0,0,".
            If Not IsDBNull(dr("Hote_Carte")) AndAlso dr("Hote_Carte").Trim.Length <> 0 AndAlso Long.TryParse(dr("Hote_Carte").Trim(), 0) Then
                f1_Elecom += dr("Hote_Carte").Trim & ","
                f1_Elecom += Codage.CoderCarte(CStr(dr("Hote_Carte").Trim()), oImport.Etab) & ","
            Else
                f1_Elecom += 0 & ","
                f1_Elecom += 0 & ","
            End If
        Else
            f1_Elecom += 0 & ","
            f1_Elecom += 0 & ","
        End If

        If (oImport.ListFieldsSelect.Contains("Hote_Carte_Expiration")) Then
            If IsDBNull(dr("Hote_Carte_Expiration")) OrElse dr("Hote_Carte_Expiration").ToString() = String.Empty Then
                f1_Elecom += "Null, "
            Else
                f1_Elecom += Convert.ToDateBDD(CStr(dr("Hote_Carte_Expiration"))) & ","
            End If
        Else
            f1_Elecom += "Null, "
        End If

        If (oImport.ListFieldsSelect.Contains("Hote_Carte2")) Then
            ' This is the last value and has no trailing comma, because the closing parenthesis is
            ' appended directly after f1_Elecom when the statement is assembled.
            f1_Elecom += Convert.ToTxtBDD(dr("Hote_Carte2").ToString.Trim)
        Else
            f1_Elecom += Convert.ToTxtBDD("")
        End If

        ' Both identifiers are reserved in one query before any insert, since TSF_HoteInfos needs
        ' HoteInfos_Id and TSF_Hote needs both.
        strSql = "SELECT	NextId('TSF_HoteInfos') as HoteInfos_Id, "
        strSql += "		NextId('TSF_Hote') as Hote_Id "

        status = Variables.BDD.ExecuteSelect(strSql, "Hote", ds)
        If Not status Then GoTo ErrorHandler

        ' The query is expected to return one row; its two values drive every insert that follows.
        HoteInfos_Id = CInt(ds.Tables("Hote").Rows(0).Item("HoteInfos_Id"))
        Hote_Id = CInt(ds.Tables("Hote").Rows(0).Item("Hote_Id"))
        Dim existingDataFields As Boolean = False

        sFields = ListChamps.GetInsertHoteInfos(dr, HoteInfos_Id, "HoteInfos_Id", existingDataFields)

        ' The info row is written before TSF_Hote because the host row stores HoteInfos_Id; the
        ' responsible switch runs in between with that same identifier.
        status = Variables.BDD.ExecuteInsert("INSERT INTO TSF_HoteInfos " & sFields)
        If Not status Then GoTo ErrorHandler

        'si c'est un rep1
        status = GererLeSwitchEntreLesResponsables1et2SiBesoin(dr, HoteInfos_Id)
        If Not status Then GoTo ErrorHandler

        strSql = " INSERT INTO TSF_Hote "
        strSql += " (Hote_Id, HoteInfos_Id, Hote_Elenom, Hote_Elepre, Hote_Elecom, Division_Id, Regime_Id, Hote_Mode, Etab_Id, Hote_Naissance, Hote_Elesexe, Hote_Pwd, Hote_Photo, Hote_Carte, Hote_Carte_Codee, Hote_Carte_Expiration, Hote_Carte2 "
        strSql += " ) VALUES ("
        strSql += Hote_Id & ", "
        strSql += HoteInfos_Id & ", "
        strSql += Convert.ToTxtBDD(dr("Hote_Elenom").ToString.Trim) & ", "
        strSql += Convert.ToTxtBDD(dr("Hote_Elepre").ToString.Trim) & ", "
        strSql += f1_Elecom & ")"

        status = Variables.BDD.ExecuteInsert(strSql)
        If Not status Then GoTo ErrorHandler

        strSql = " INSERT INTO INT_HoteEspaceNum "
        strSql += " (HoteEspaceNum_Id, Hote_Id) VALUES (NextId('INT_HoteEspaceNum'), " & Hote_Id & ")"

        status = Variables.BDD.ExecuteInsert(strSql)
        If Not status Then GoTo ErrorHandler

        If oImport.ListFieldsSelect.Contains("Groupe_Lib") Then
            status = InsertOrUpdate_Groupe(dr("Groupe_Lib").ToString.Trim, Hote_Id)
            If Not status Then GoTo ErrorHandler
        End If

        status = Sepa.InsertTscHoteSepa(Hote_Id)
        If Not status Then GoTo ErrorHandler

        strSql = " INSERT INTO TSF_HoteProfil"
        strSql += " (HoteProfil_Id, Hote_Id, "
        strSql += " HoteProfil_Pass_Max_Passages, HoteProfil_Pass_Self_Repas, HoteProfil_Reserve, HoteProfil_Self, "
        strSql += " HoteProfil_General, HoteProfil_Acces, HoteProfil_Cafeteria, HoteProfil_Forfait_Module"
        strSql += " ) VALUES ( "

        strSql += " NextId('TSF_HoteProfil'), " & Hote_Id & ","
        ' Fixed default profile values, written for every new host whatever the imported row
        ' contains.
        strSql += " 1, 31, 0, 0, "
        strSql += " 0, 0, 0, 127)"

        status = Variables.BDD.ExecuteInsert(strSql)
        If Not status Then GoTo ErrorHandler

        ' updateForfait ends True only when none of the seven ForfaitModule day columns exist in
        ' _dtImportFinal. UpdateTSF_HoteProfil therefore runs only while it stays False, that is,
        ' when at least one day column is present.
        Dim updateForfait As Boolean = False
        If Not oImport._dtImportFinal.Columns.Contains("ForfaitModule_Lun") Then
            If Not oImport._dtImportFinal.Columns.Contains("ForfaitModule_Mar") Then
                If Not oImport._dtImportFinal.Columns.Contains("ForfaitModule_Mer") Then
                    If Not oImport._dtImportFinal.Columns.Contains("ForfaitModule_Jeu") Then
                        If Not oImport._dtImportFinal.Columns.Contains("ForfaitModule_Ven") Then
                            If Not oImport._dtImportFinal.Columns.Contains("ForfaitModule_Sam") Then
                                If Not oImport._dtImportFinal.Columns.Contains("ForfaitModule_Dim") Then updateForfait = True
                            End If
                        End If
                    End If
                End If
            End If
        End If

        If Not updateForfait Then
            If Not UpdateTSF_HoteProfil(Hote_Id, dr) Then GoTo ErrorHandler
        End If

        strSql = " INSERT INTO TSF_HoteMemo "
        strSql += " (Hote_Id, HoteMemo_Id "
        strSql += " ) VALUES ("
        strSql += Hote_Id & ", "
        strSql += " NextId('TSF_HoteMemo') ) "

        status = Variables.BDD.ExecuteInsert(strSql)
        If Not status Then GoTo ErrorHandler

        ' Tarif_Id is optional: a null or empty value skips the tariff link, but a non-integer
        ' value sends the whole row to ErrorHandler.
        If Not IsDBNull(dr("Tarif_Id")) AndAlso dr("Tarif_Id").ToString() <> "" Then
            Dim sTarif As String = String.Empty
            If Not TryGetEntierBDD(dr("Tarif_Id"), sTarif) Then GoTo ErrorHandler

            strSql = " INSERT INTO TSC_HoteTarif "
            strSql += " (Hote_Id, Tarif_Id"
            strSql += " ) VALUES ("
            strSql += Hote_Id & "," & sTarif & ")"

            status = Variables.BDD.ExecuteInsert(strSql)
            If Not status Then GoTo ErrorHandler
        End If

        ' The cafeteria tariff is handled only when the Commercial application is activated.
        If ListAppli(ApplicationKey.Commercial).IsActivate Then
            status = InsertOrUpdate_TarifCafet(Hote_Id)
            If Not status Then GoTo ErrorHandler
        End If

        ' Same inverted test as for the forfait: the grid is written only when at least one
        ' DroitRestoGrille day was selected. This time the check uses ListFieldsSelect rather than
        ' the table columns.
        Dim insertOrUpdateGridRestoFinal As Boolean = False
        If Not oImport.ListFieldsSelect.Contains("DroitRestoGrille_Lun") Then
            If Not oImport.ListFieldsSelect.Contains("DroitRestoGrille_Mar") Then
                If Not oImport.ListFieldsSelect.Contains("DroitRestoGrille_Mer") Then
                    If Not oImport.ListFieldsSelect.Contains("DroitRestoGrille_Jeu") Then
                        If Not oImport.ListFieldsSelect.Contains("DroitRestoGrille_Ven") Then
                            If Not oImport.ListFieldsSelect.Contains("DroitRestoGrille_Sam") Then
                                If Not oImport.ListFieldsSelect.Contains("DroitRestoGrille_Dim") Then insertOrUpdateGridRestoFinal = True
                            End If
                        End If
                    End If
                End If
            End If
        End If

        If Not insertOrUpdateGridRestoFinal Then
            status = InsertOrUpdateGridResto(Hote_Id, dr)
            If Not status Then GoTo ErrorHandler
        End If

        ' Bank details are written when either the RIB or the IBAN column exists; each balance
        ' column below is then handled by its own independent call.
        If (oImport._dtImportFinal.Columns.Contains("HoteRib_Rib") OrElse oImport._dtImportFinal.Columns.Contains("HoteRib_Iban")) Then
            status = InsertOrUpdate_TSC_HoteRib(Hote_Id, dr)
            If Not status Then GoTo ErrorHandler
        End If

        If (oImport._dtImportFinal.Columns.Contains("Solde_Self")) Then
            status = InsertOrUpdate_Solde(Hote_Id, dr, "Solde_Self")
            If Not status Then GoTo ErrorHandler
        End If

        If (oImport._dtImportFinal.Columns.Contains("Solde_Cafet")) Then
            status = InsertOrUpdate_Solde(Hote_Id, dr, "Solde_Cafet")
            If Not status Then GoTo ErrorHandler
        End If

        If (oImport._dtImportFinal.Columns.Contains("Solde_Photocopie")) Then
            status = InsertOrUpdate_Solde(Hote_Id, dr, "Solde_Photocopie")
            If Not status Then GoTo ErrorHandler
        End If

        'Partie Bourse
        Dim Ladate As Boolean = False
        ' Ladate and LaException are shared with the bourse and ELRETRA aid helpers, and only the
        ' helper matching oImport.TypeDonnees is called.
        Dim LaException As String = ""

        If (oImport.TypeDonnees = TypeDonnees.Bourse) Then

            status = InsertOrUpdate_Bourse(Hote_Id, dr, Ladate, LaException)
            If Not status Then GoTo ErrorHandler

        End If

        If (oImport.TypeDonnees = TypeDonnees.AideELRETRA) Then
            status = InsertOrUpdate_AideELRETRA(Hote_Id, dr, Ladate)
            If Not status Then GoTo ErrorHandler
        End If

        strEvenement = "Insertion d'une nouvelle fiche"
        ' The insertion event is recorded only after every data row for the host has been written.
        status = Evenement.SetEvenFiche(Hote_Id, Acte.Insertion, strEvenement)
        If Not status Then GoTo ErrorHandler

        ' The status bar is updated only when the main form exists, so the import can also run
        ' without it.
        If Variables.fMain IsNot Nothing Then Variables.fMain.StatusBarTexte = "Ajout : " & nomPrenom

        Variables.Trace.AddToLogFile("INSERT : " & nomPrenom)
        cptFiche.Insert = cptFiche.Insert + 1
        Return True

ErrorHandler:

        ' Every failure path lands here. The logged message takes Variables.BDD.ErrorMessage, and
        ' the row is counted in cptFiche.Erreur instead of cptFiche.Insert.
        LogErreur("ERROR INSERT (" & nomPrenom & ") - " & Variables.BDD.ErrorMessage)
        cptFiche.Erreur += 1
        Return False

    End Function

    ''' <summary>
    ''' Checks that a value is a whole number within Long range and returns it as invariant-culture
    ''' text, ready to be placed directly in SQL. Nothing, DBNull, blank, decimal or overflowing
    ''' input returns False and leaves resultat unchanged. For example, " 042 " gives "42", "-3"
    ''' gives "-3", and "1.5" fails.
    ''' </summary>
    Private Function TryGetEntierBDD(ByVal valeur As Object, ByRef resultat As String) As Boolean
        Dim nombre As Long
        If valeur Is Nothing OrElse IsDBNull(valeur) Then Return False
        If Not Long.TryParse(CStr(valeur).Trim(), nombre) Then Return False
        resultat = nombre.ToString(System.Globalization.CultureInfo.InvariantCulture)
        Return True
    End Function

#End Region

End Module
