' Provides import helpers that read a delimited text file into a table of string columns, create a
' tariff with its prices or a regime when no record with the same label exists, and swap the
' paired contact columns of a TSF_HoteInfos row. Every database step goes through the shared BDD
' object, and each failure is reported with a message box and returned as False or Nothing.
' AjouterTarif opens BDD, starts a transaction, then commits and closes on its success paths.
' AjouterQualite and the swap method never open or close BDD, so they depend on the connection
' state the caller leaves. The swap only acts when the current import selects all four name fields
' it compares.
Imports System.Data.SqlClient
Imports Ressources
Imports System.IO
Imports System.Text
Imports System.Math

Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Conversion
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.Environnement
Imports VELRELIA.Global

Partial Module modFunctions


#Region " Import depuis fichier texte "
    ''' <summary>
    ''' The first line of the file gives the column names and each later line becomes one row, with
    ''' every value kept as trimmed text. Only the first character of sSep is used as the separator,
    ''' because CChar keeps just that character.
    ''' </summary>
    Private Function ImporterFichierTexte(ByVal sFichier As String, Optional ByVal sSep As String = ";") As DataTable

        Dim tbC As New DataTable("Source")

        ' Lecture du contenu du fichier
        Dim l() As String = System.IO.File.ReadAllLines(sFichier, System.Text.Encoding.GetEncoding(1252))

        ' A file with no lines has no header to build columns from, so the import stops here.
        If l.Length = 0 Then
            MessageBox.Show("Le fichier " & sFichier & " est vide", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        ' Récupérer les noms des colonnes
        Dim cols() As String = l(0).Split(CChar(sSep))

        Dim iCol As Integer
        For iCol = 0 To cols.Length - 1
            ' Names are trimmed, so the header "Nom ; Prenom" gives the columns "Nom" and
            ' "Prenom". A header that repeats a name makes DataTable throw here, not return
            ' Nothing.
            tbC.Columns.Add(cols(iCol).Trim, GetType(String))
        Next iCol

        ' Parcourir les lignes du fichier
        Dim lc() As String = Nothing 'ligne courante
        Dim elreTra As DataRow 'ligne à ajouter dans le datatable
        Dim iLigne As Integer
        For iLigne = 1 To l.Length - 1

            ' Séparer les colonnes
            lc = l(iLigne).Split(CChar(sSep))

            ' String.Split returns at least one element, so a blank line gives one empty field.
            ' With a header of several columns, such a line is caught by the count check below.
            If lc.Length = 0 Then
                ' Ne rien faire en cas de ligne vide
            ElseIf cols.Length <> lc.Length Then
                ' Ne pas importer en cas d'erreur
                ' (ex : caractère séparateur dans une donnée - le champ se retrouve alors coupé en 2)
                MessageBox.Show("Erreur dans le fichier " & sFichier & " : la ligne n°" & CStr(iLigne + 1) & " ne contient pas le bon nombre d'éléments." & vbCrLf & vbCrLf & _
                                "Contenu de la ligne :" & vbCrLf & l(iLigne) & vbCrLf & vbCrLf & _
                                "(Cela est souvent dû à la présence du caractère """ & sSep & """ dans l'adresse)", _
                                Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return Nothing
            ElseIf lc.Length > 0 Then
                ' Ajouter la ligne dans le datatable
                elreTra = tbC.NewRow
                ' Values are placed by position, so field n fills header column n.
                For iCol = 0 To lc.Length - 1
                    elreTra(iCol) = lc(iCol).Trim
                Next iCol
                tbC.Rows.Add(elreTra)
            End If

        Next iLigne

        ' Renvoyer le resultat
        Return tbC

    End Function

    ''' <summary>
    ''' Creates a tariff and up to three price rows inside one transaction, but only when no tariff
    ''' already has the same label. It returns True without any writes when all three prices are 0
    ''' or when the label already exists.
    ''' </summary>
    Private Function AjouterTarif(ByVal sLibTarif As String, ByVal iPrixMidi As Integer, Optional ByVal iNumTarif As Integer = -1, Optional ByVal iPrixMatin As Integer = 0, Optional ByVal iPrixSoir As Integer = 0) As Boolean

        ' The label is cut to 20 characters before both the lookup and the insert, so a
        ' 26-character label is matched and stored by its first 20. Math.Min keeps Substring
        ' within range for shorter labels.
        sLibTarif = sLibTarif.Substring(0, Math.Min(sLibTarif.Length, 20))
        If iPrixMidi = 0 AndAlso iPrixMatin = 0 AndAlso iPrixSoir = 0 Then
            Return True
        End If

        Dim iBornes_Used As Integer

        Dim sTexte As String = String.Empty
        Dim ds As New DataSet()
        Dim iIdNewTarif As Integer = 0

        Cursor.Current = Curseur(Curseurs.Sablier)

        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        If Not BDD.BeginTransaction() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' Existing tariffs are matched by their exact label only, so an existing tariff keeps its
        ' old prices.
        If Not BDD.ExecuteSelect("SELECT Tarif_Id FROM TSC_Tarif WHERE Tarif_Lib = " & ToTxtBDD(sLibTarif), "TarifExistant", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Defaut)
            Return False
        End If

        ' When the label is found, nothing has been written, so the transaction is only committed
        ' and the connection closed.
        If ds.Tables("TarifExistant").Rows.Count > 0 Then
            If Not BDD.CommitTransaction Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            If Not BDD.Close Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            Return True
        End If

        ' A fresh DataSet ensures Tables(0) below is the NextId result and not the earlier lookup
        ' table.
        ds = New DataSet
        If Not BDD.ExecuteStoredProcedure("SELECT NextId('TSC_Tarif')", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Defaut)
            Return False
        End If
        ' The new tariff identifier is read from the first cell of that result.
        iIdNewTarif = CType(ds.Tables(0).Rows(0)(0), Integer)

        ' -1 is the "not supplied" value, which means the number is taken from the data.
        If iNumTarif = -1 Then
            ' Calculer son numéro, en prenant le max ... à voir si bon raisonnerment
            If Not BDD.ExecuteSelect("SELECT MAX(Tarif_Num_Tarif) FROM TSC_Tarif", "NUM_TARIF", ds) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Cursor.Current = Curseur(Curseurs.Defaut)
                Return False
            End If
            ' MAX returns NULL on an empty table, which fails IsNumeric and gives 1. Otherwise the
            ' next number follows the highest one, so a maximum of 7 gives 8. The NUM_TARIF table
            ' is added to the same DataSet that already holds the NextId result.
            If ds.Tables("NUM_TARIF").Rows.Count > 0 AndAlso IsNumeric(ds.Tables("NUM_TARIF").Rows(0)(0)) Then
                iNumTarif = CInt(ds.Tables("NUM_TARIF").Rows(0)(0) + 1)
            Else
                iNumTarif = 1
            End If
        End If

        ' The tariff is inserted with Tva_Id 1, Appli_Id 1 and Tarif_Couleur -1 as fixed values.
        sTexte = "INSERT INTO TSC_Tarif "
        sTexte &= "(Tarif_Id, Tva_Id, Appli_Id, Tarif_Num_Tarif, Tarif_Lib, Tarif_Couleur) "
        sTexte &= "VALUES ("
        sTexte &= CStr(iIdNewTarif) & ", "
        sTexte &= "1, "
        sTexte &= CStr(1) & ", "
        sTexte &= CStr(iNumTarif) & ", "
        sTexte &= ToTxtBDD(sLibTarif) & ", "
        sTexte &= "-1)"

        If Not BDD.ExecuteInsert(sTexte) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Defaut)
            Return False
        End If

        ' Appli_Nb_Bornes_Used = n becomes the mask 2^n - 1, which sets the lowest n bits. For
        ' example, 3 gives 7 (binary 111), and 0 gives 0. Every price row of this tariff gets this
        ' mask in Prix_Borne.
        iBornes_Used = ListAppli.Item(1).Appli_Nb_Bornes_Used
        iBornes_Used = CInt(Math.Pow(2, iBornes_Used) - 1)

        ' A price row is written only for a non-zero amount. iPrixMatin is stored with Prix_Usage
        ' 1, and Prix_Id is produced inside the statement by NextId('TSC_Prix').
        If iPrixMatin <> 0 Then

            sTexte = "INSERT INTO TSC_Prix "
            sTexte &= "(Prix_Id, Tarif_Id, Prix_Usage, Prix_Montant, Prix_Borne) "
            sTexte &= "VALUES ("
            sTexte &= "NextId('TSC_Prix'), "
            sTexte &= CStr(iIdNewTarif) & ", "
            sTexte &= CStr(1) & ", "
            sTexte &= CStr(iPrixMatin) & ", "
            sTexte &= CStr(iBornes_Used) & ")"

            If Not BDD.ExecuteInsert(sTexte) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Cursor.Current = Curseur(Curseurs.Defaut)
                Return False
            End If

        End If

        ' iPrixMidi is stored with Prix_Usage 3. It is the only price without a default, but it
        ' can still be 0 when another price is set.
        If iPrixMidi <> 0 Then
            sTexte = "INSERT INTO TSC_Prix "
            sTexte &= "(Prix_Id, Tarif_Id, Prix_Usage, Prix_Montant, Prix_Borne) "
            sTexte &= "VALUES ("
            sTexte &= "NextId('TSC_Prix'), "
            sTexte &= CStr(iIdNewTarif) & ", "
            sTexte &= CStr(3) & ", "
            sTexte &= CStr(iPrixMidi) & ", "
            sTexte &= CStr(iBornes_Used) & ")"

            If Not BDD.ExecuteInsert(sTexte) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Cursor.Current = Curseur(Curseurs.Defaut)
                Return False
            End If
        End If

        ' iPrixSoir is stored with Prix_Usage 5.
        If iPrixSoir <> 0 Then
            sTexte = "INSERT INTO TSC_Prix "
            sTexte &= "(Prix_Id, Tarif_Id, Prix_Usage, Prix_Montant, Prix_Borne) "
            sTexte &= "VALUES ("
            sTexte &= "NextId('TSC_Prix'), "
            sTexte &= CStr(iIdNewTarif) & ", "
            sTexte &= CStr(5) & ", "
            sTexte &= CStr(iPrixSoir) & ", "
            sTexte &= CStr(iBornes_Used) & ")"

            If Not BDD.ExecuteInsert(sTexte) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Cursor.Current = Curseur(Curseurs.Defaut)
                Return False
            End If
        End If

        ' The tariff and its prices become visible together only at this commit, and the
        ' connection is then closed.
        If Not BDD.CommitTransaction Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        If Not BDD.Close Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Cursor.Current = Curseur(Curseurs.Defaut)

        Return True

    End Function

    ''' <summary>
    ''' Adds a TSF_Regime row unless one already has the same label, returning True in both cases.
    ''' Optional values that are not supplied are written as SQL Null.
    ''' </summary>
    Private Function AjouterQualite(ByVal sLibQualite As String, Optional ByVal iNumQualite As Integer = -1, Optional ByVal iModeDefaut As Integer = -1, Optional ByVal iTarifSelfDefaut As Integer = -1) As Boolean

        ' The label is cut to 30 characters for both the lookup and the insert.
        sLibQualite = sLibQualite.Substring(0, Math.Min(sLibQualite.Length, 30))
        Dim sTexte As String = String.Empty
        Dim ds As New DataSet()

        If Not BDD.ExecuteSelect("SELECT Regime_Id FROM TSF_Regime WHERE Regime_Lib = " & ToTxtBDD(sLibQualite), "RegimeExistant", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        If ds.Tables("RegimeExistant").Rows.Count > 0 Then
            Return True
        End If

        sTexte = "INSERT INTO TSF_Regime "
        sTexte &= "(Regime_Id, Regime_Lib, Regime_Num, Regime_Defaut_Mode, Regime_Defaut_Tarif_Self) "
        sTexte &= "VALUES ("
        sTexte &= "NextId('TSF_Regime'), "
        sTexte &= ToTxtBDD(sLibQualite) & ", "
        ' The number is written only when it is positive, so both 0 and the default -1 become
        ' Null. The mode and the self tariff become Null only when they are -1. IIf returns an
        ' Object that & turns into text, so 4 is written as 4.
        sTexte &= IIf(iNumQualite > 0, iNumQualite, "Null") & ", "
        sTexte &= IIf(iModeDefaut <> -1, iModeDefaut, "Null") & ", "
        sTexte &= IIf(iTarifSelfDefaut <> -1, iTarifSelfDefaut, "Null") & ")"

        If Not BDD.ExecuteInsert(sTexte) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Return True

    End Function

#End Region

#Region "GererLeSwitchEntreLesResponsables1et2SiBesoin"
    ''' <summary>
    ''' When the row's RespFinancier name and first name equal the second contact's Erenom_Bis and
    ''' Erepre_Bis, every pair of contact columns of the TSF_HoteInfos row is exchanged. It returns
    ''' False only when that update fails, and True in every other case, including when nothing is
    ''' done.
    ''' </summary>
    Private Function GererLeSwitchEntreLesResponsables1et2SiBesoin(ByVal dr As DataRow, ByVal HoteInfos_Id As Integer) As Boolean
        ' On regarde si les informations importée contient bien les données relative au parent 1 et 2 dans les parents financier
        ' Et on regarde si Erenom / Erepre des parents financier sont identique respectivement dans "HoteInfos" et "Parents Financier" à RespFinancier_Nom / RespFinancier_Prenom
        ' Et si c'est le cas on inverse les informations (pour passer d'un switch 1/2 à un switch 2/1)
        If modMain.oImport.ListFieldsSelect.Contains("RespFinancier_Nom") AndAlso _
           modMain.oImport.ListFieldsSelect.Contains("HoteInfos_Erenom_Bis") AndAlso _
           modMain.oImport.ListFieldsSelect.Contains("RespFinancier_Prenom") AndAlso _
           modMain.oImport.ListFieldsSelect.Contains("HoteInfos_Erepre_Bis") Then

            ' DBNull values become strings before Trim, so a missing value compares as an empty
            ' string.
            Dim sNomParent1FinanDansParentFinan As String = SiDbNull(dr("RespFinancier_Nom"), VELRELIA.Conversion.Convert.RetourDbNull.RetourneString).ToString.Trim
            Dim sPrenomParent1FinanDansParentFinan As String = SiDbNull(dr("RespFinancier_Prenom"), VELRELIA.Conversion.Convert.RetourDbNull.RetourneString).ToString.Trim
            Dim sNomDuContactEmergence As String = SiDbNull(dr("HoteInfos_Erenom_Bis"), VELRELIA.Conversion.Convert.RetourDbNull.RetourneString).ToString.Trim
            Dim sPrenomDuContactEmergence As String = SiDbNull(dr("HoteInfos_Erepre_Bis"), VELRELIA.Conversion.Convert.RetourDbNull.RetourneString).ToString.Trim
            ' Both names must be non-empty and match exactly. CompareTo is case-sensitive, so
            ' "Dupont" and "DUPONT" do not trigger the swap.
            If sNomParent1FinanDansParentFinan.Length > 0 AndAlso _
               sNomParent1FinanDansParentFinan.CompareTo(sNomDuContactEmergence) = 0 AndAlso _
               sPrenomParent1FinanDansParentFinan.Length > 0 AndAlso _
               sPrenomParent1FinanDansParentFinan.CompareTo(sPrenomDuContactEmergence) = 0 Then
                Dim sRequete As String
                ' On va maintenant mettre à jour ces data pour que les données de infos1 et des infos2 soit tourné
                ' En sachant que sNomParent1FinanDansParentFinan et sNomDuContactEmergence sont identique voici le code sql de switch
                sRequete = " UPDATE TSF_HoteInfos SET "
                ' In standard SQL every right-hand side reads the value from before the update,
                ' which is what makes each pair of assignments an exchange.
                sRequete &= "   hoteinfos_tel_dom = hoteinfos_tel_dom_bis,"
                sRequete &= "   hoteinfos_tel_dom_bis = hoteinfos_tel_dom,"
                sRequete &= "   hoteinfos_tel_bur = hoteinfos_tel_bur_bis,"
                sRequete &= "   hoteinfos_tel_bur_bis = hoteinfos_tel_bur,"
                sRequete &= "   hoteinfos_erenom = hoteinfos_erenom_bis,"
                sRequete &= "   hoteinfos_erenom_bis = hoteinfos_erenom,"
                sRequete &= "   hoteinfos_erepre = hoteinfos_erepre_bis,"
                sRequete &= "   hoteinfos_erepre_bis = hoteinfos_erepre,"
                sRequete &= "   hoteinfos_ereadr1 = hoteinfos_ereadr1_bis,"
                sRequete &= "   hoteinfos_ereadr1_bis = hoteinfos_ereadr1,"
                sRequete &= "   hoteinfos_ereadr2 = hoteinfos_ereadr2_bis,"
                sRequete &= "   hoteinfos_ereadr2_bis = hoteinfos_ereadr2,"
                sRequete &= "   hoteinfos_erecld = hoteinfos_erecld_bis,"
                sRequete &= "   hoteinfos_erecld_bis = hoteinfos_erecld,"
                sRequete &= "   hoteinfos_erelcom = hoteinfos_erelcom_bis,"
                sRequete &= "   hoteinfos_erelcom_bis = hoteinfos_erelcom,"
                sRequete &= "   hoteinfos_mail2 = hoteinfos_mail2_bis,"
                sRequete &= "   hoteinfos_mail2_bis = hoteinfos_mail2,"
                sRequete &= "   hoteinfos_gsm_tuteur = hoteinfos_gsm_tuteur_bis,"
                sRequete &= "   hoteinfos_gsm_tuteur_bis = hoteinfos_gsm_tuteur"
                ' Only the row identified by HoteInfos_Id is changed.
                sRequete &= " WHERE HoteInfos_Id = " & HoteInfos_Id

                'Execution de la requete
                If Not BDD.ExecuteUpdate(sRequete, False) Then
                    ' The failure is returned to the caller without a message here.
                    Return False
                End If

            End If
        End If

        Return True
    End Function
#End Region

End Module
