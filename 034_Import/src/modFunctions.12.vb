' Imports spreadsheet rows into host records. UpdateTSF_Hote turns one DataRow into an UPDATE of
' TSF_Hote, then refreshes the host's tariff, cafeteria tariff and group links.
' UpdateTSF_HoteProfil rewrites the weekday positions of a host's profile package value, and
' InsertOrUpdateGridResto rebuilds the host's restaurant weekday rights. The first two decide what
' to touch from the columns present in the row or in the shared oImport._dtImportFinal table, so a
' column absent from the import leaves the matching data as stored. Database calls go through
' Global.VELRELIA.Global.Variables.BDD, whose Boolean results drive early exits, and each function
' reports failure as False.
Option Strict Off
Option Explicit On

Imports System.Text
Imports System.Data.Common
Imports VELRELIA.Data
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Module modFunctions

#Region "Hotes"

    ' Mise à jour des informations spécifiques à la Table TSF_Hote
    '
    Private Function UpdateTSF_Hote(ByVal dr As DataRow) As Boolean

        ' Accumulates the comma-separated "Column = value" pairs of the SET clause, one pair per
        ' recognised import column.
        Dim chaine As String = String.Empty
        Dim reqString As String = String.Empty

        ' Vérifie la clé primaire du champs
        '
        If Not IsDBNull(dr("Hote_Id")) Then
            ' Without a usable Hote_Id there is no WHERE target, so the function leaves here and
            ' returns the default False before any SQL is built.
            If dr("Hote_Id").ToString = String.Empty Then
                Exit Function
            End If
        Else
            Exit Function
        End If

        ' --------------------------------------------------------------------------------------------------------------
        ' Divers
        '
        For Each col As DataColumn In dr.Table.Columns

            ' Column names are lower-cased and compared to lower-cased ChampsDispo names, so
            ' matching ignores case; columns matching no Case, such as Tarif_Id or Groupe_Lib, add
            ' nothing to the SET clause and are handled after the update.
            Select Case col.ColumnName.ToLower

                Case ChampsDispo.Hote_Elenom.ToString.ToLower

                    ' Vérification existant dans la boucle de traitement des données 

                Case ChampsDispo.Hote_Elepre.ToString.ToLower

                    ' Vérification existant dans la boucle de traitement des données                 

                Case ChampsDispo.Division_Divcod.ToString.ToLower

                    ' Etab_Id is read and converted with CInt directly, so this case needs the row
                    ' to carry a numeric Etab_Id; the establishment scopes the division lookup.
                    Dim idEtab As Integer = CInt(dr("Etab_Id"))
                    Dim idDivi As Integer = -1

                    ' An empty division code is looked up under the literal label " Inconnue",
                    ' leading space included, so a host with no code still receives a Division_Id.
                    If dr(col.ColumnName) = String.Empty Then
                        idDivi = Global.VELRELIA.Global.Data.GetDivisionId(" Inconnue", idEtab)
                    Else

                        idDivi = Global.VELRELIA.Global.Data.GetDivisionId(CStr(dr(col.ColumnName)), idEtab)
                    End If

                    ' Separator rule shared by every pair: the comma is added only once chaine is
                    ' non-empty, e.g. a first pass gives "Division_Id = 12" and a following
                    ' Etab_Id case turns it into "Division_Id = 12, Etab_Id = 3".
                    chaine &= IIf("".Equals(chaine), "", ", ") & "Division_Id = " & idDivi
                    If IsNothing(dr("Etab_Id")) Then
                        chaine &= IIf("".Equals(chaine), "", ", ") & "Etab_Id = " & idEtab
                    End If

                Case "Etab_Id".ToLower

                    If Not IsNothing(dr(col.ColumnName)) Then
                        chaine &= IIf("".Equals(chaine), "", ", ") & "Etab_Id = " & CInt(dr(col.ColumnName))
                    End If

                Case ChampsDispo.Hote_Carte.ToString.ToLower

                    ' When the UseBiometrie parameter is on, the card number is first passed to
                    ' MajNumeroCarte; a failure shows the BDD error message and leaves without
                    ' running the UPDATE, so the function returns False.
                    If CBool(Global.VELRELIA.Global.Variables.ListParametre("UseBiometrie").Parametre_Valeur) Then
                        If Not Global.VELRELIA.Global.Biometrie.MajNumeroCarte(CInt(dr("Hote_Id")), CInt(dr(col.ColumnName))) Then
                            MessageBox.Show(Global.VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Function
                        End If
                    End If
                    '
                    ' ----------------------------------------Si numéro de carte alors deja coder ----------------------------------------
                    If Not IsDBNull(dr(col.ColumnName)) AndAlso dr(col.ColumnName).ToString.Length > 0 _
                        AndAlso IsNumeric(dr(col.ColumnName)) Then
                        ' The card is written only when the cell is non-null, non-empty and
                        ' numeric, so a blank cell keeps the stored card number.
                        chaine &= IIf("".Equals(chaine), "", ", ") & "Hote_Carte = " & dr(col.ColumnName)
                        If dr.Table.Columns.Contains("Etab_Id") AndAlso
                            IsNumeric(dr("Etab_Id")) Then
                            ' The coded card is stored beside the raw number only when the row has
                            ' a numeric Etab_Id, since CoderCarte takes both the card and the
                            ' establishment.
                            chaine &= IIf("".Equals(chaine), "", ", ") & "Hote_Carte_Codee = " & VELRELIA.Passe.Codage.CoderCarte(dr(col.ColumnName), dr("Etab_Id"))
                        End If
                    End If

                Case ChampsDispo.Hote_Carte_Expiration.ToString.ToLower

                    ' -------------------------------------- Si la date d'expiration existe passée en Din  -------------------------------------------

                    If Not IsDBNull(dr("Hote_Carte_Expiration")) AndAlso dr("Hote_Carte_Expiration").ToString.Length > 0 _
                       AndAlso IsDate(dr("Hote_Carte_Expiration")) Then
                        ' The expiry is converted with ToDateBDD only when IsDate accepts it; a
                        ' blank or unparsable value is left out of the SET clause and the stored
                        ' date stays.
                        chaine &= IIf("".Equals(chaine), "", ", ") & "Hote_Carte_Expiration = " & VELRELIA.Conversion.Convert.ToDateBDD(dr("Hote_Carte_Expiration"))
                    End If

                Case ChampsDispo.Hote_Carte2.ToString.ToLower

                    ' Unlike the card and dates, this text value has no emptiness check, so an
                    ' empty cell is still written after formatting with ToTxtBDD.
                    chaine &= IIf("".Equals(chaine), "", ", ") & "Hote_Carte2 = " & VELRELIA.Conversion.Convert.ToTxtBDD(dr(col.ColumnName))

                Case ChampsDispo.Regime_Lib.ToString.ToLower

                    ' The Regime_Lib column must already hold a numeric value: CInt is applied and
                    ' the result is written to Regime_Id.
                    chaine &= IIf("".Equals(chaine), "", ", ") & "Regime_Id = " & CInt(dr(col.ColumnName))

                Case ChampsDispo.Hote_Elesexe.ToString.ToLower

                    chaine &= IIf("".Equals(chaine), "", ", ") & "Hote_EleSexe = " & VELRELIA.Conversion.Convert.ToTxtBDD(dr(col.ColumnName))

                Case ChampsDispo.Hote_Naissance.ToString.ToLower
                    ' -------------------------------------- Si la date de naissance existe passée en Din  -------------------------------------------

                    If Not IsDBNull(dr("Hote_Naissance")) AndAlso dr("Hote_Naissance").ToString.Length > 0 _
                     AndAlso IsDate(dr("Hote_Naissance")) Then
                        ' Same guard as the expiry date: only a parsable birth date is written.
                        chaine &= IIf("".Equals(chaine), "", ", ") & "Hote_Naissance = " & VELRELIA.Conversion.Convert.ToDateBDD(dr("Hote_Naissance"))
                    End If


                Case ChampsDispo.Hote_Pwd.ToString.ToLower
                    ' Password and photo values are trimmed before formatting, so surrounding
                    ' spaces from the spreadsheet are not stored.
                    chaine &= IIf("".Equals(chaine), "", ", ") & "Hote_Pwd = " & VELRELIA.Conversion.Convert.ToTxtBDD(dr(col.ColumnName).ToString().Trim())

                Case ChampsDispo.Hote_Photo.ToString.ToLower

                    chaine &= IIf("".Equals(chaine), "", ", ") & "Hote_Photo = " & VELRELIA.Conversion.Convert.ToTxtBDD(dr(col.ColumnName).ToString().Trim())

                Case "Hote_Mode".ToLower
                    ' A null mode falls back to Global.VELRELIA.Global.Mode.Forfait, so Hote_Mode
                    ' receives a value whenever the column is present.
                    If dr(col.ColumnName) Is Nothing OrElse IsDBNull(dr(col.ColumnName)) Then
                        chaine &= IIf("".Equals(chaine), "", ", ") & "Hote_Mode = " & Global.VELRELIA.Global.Mode.Forfait
                    Else
                        chaine &= IIf("".Equals(chaine), "", ", ") & "Hote_Mode = " & CInt(dr(col.ColumnName))
                    End If

            End Select

        Next
        ' --------------------------------------------------------------------------------------------------------------
        ' Updating
        '

        reqString = " UPDATE TSF_Hote SET " & chaine & " WHERE Hote_Id = " & CInt(dr("Hote_Id"))
        ' The UPDATE targets one host by Hote_Id; the link tables are touched only after it
        ' succeeds, while a failure shows a warning and the function returns False.
        If Not Global.VELRELIA.Global.Variables.BDD.ExecuteUpdate(reqString) Then

            MessageBox.Show(Global.VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else

            ' --------------------------------------------------------------------------------------------------------------
            ' Possibilité de tarif dépendant du temps/durée (non simultané)
            '
            If oImport._dtImportFinal.Columns.Contains("Tarif_Id") Then
                ' ----------- DELETE FROM TSC_HoteTarif ----------------------------------------------------------------------------------
                '
                reqString = "  DELETE FROM TSC_HoteTarif "
                ' The Tarif_Id test above reads the shared import table, not dr.Table. Existing
                ' links are removed only for tariffs of the current application (Appli.Connexion),
                ' so links under other applications survive, and at most the one imported tariff
                ' is then linked.
                reqString &= " WHERE Hote_Id = " & CInt(dr("Hote_Id"))
                reqString &= "   AND Tarif_Id IN (SELECT TSC_Tarif.Tarif_Id FROM TSC_Tarif WHERE Appli_Id = " & Global.VELRELIA.Global.Appli.Connexion & " ) "

                If Not Global.VELRELIA.Global.Variables.BDD.ExecuteDelete(reqString) Then
                    ' By this point TSF_Hote is already updated, so a False returned here or in
                    ' the later steps reports a row only partly imported.
                    Exit Function
                End If

                ' ----------- Si Tarif_Id specifie : Insertion d'un tarif associe ------------------------------------------
                If Not IsDBNull(dr("Tarif_Id")) AndAlso dr("Tarif_Id").ToString() <> "" Then
                    ' A null or blank Tarif_Id therefore just clears the links: the delete has run
                    ' but nothing is inserted.
                    reqString = " INSERT INTO TSC_HoteTarif "
                    reqString &= " (Hote_Id, Tarif_Id"
                    reqString &= " ) VALUES ("
                    reqString &= CInt(dr("Hote_Id")) & "," & CInt(dr("Tarif_Id")) & ")"

                    If Not Global.VELRELIA.Global.Variables.BDD.ExecuteInsert(reqString) Then
                        Exit Function
                    End If
                End If
            End If
            '-- Tarif cafet

            If Global.VELRELIA.Global.Variables.ListAppli(Global.VELRELIA.Global.Appli.Cafet).IsActivate Then
                ' The cafeteria tariff is refreshed only when the Cafet application is activated;
                ' its failure skips the group step.
                If Not InsertOrUpdate_TarifCafet(CInt(dr("Hote_Id"))) Then
                    Exit Function
                End If
            End If


            ' AndAlso short-circuits, so InsertOrUpdate_Groupe runs only when the import carries a
            ' Groupe_Lib column, and receives the trimmed label.
            If oImport._dtImportFinal.Columns.Contains("Groupe_Lib") _
               AndAlso Not InsertOrUpdate_Groupe(dr("Groupe_Lib").ToString.Trim, CInt(dr("Hote_Id"))) Then
                Exit Function
            End If

            ' True is returned only after the UPDATE and every follow-up step that applied have
            ' succeeded.
            Return True
        End If


    End Function

#End Region

#Region "HoteProfil"

    ''' <summary>
    ''' Modifie dans l'hote profil au niveau du forfait les veleurs dim, lun... recuperees depuis le fichier xls
    ''' </summary>
    ''' <param name="Hote_Id">utilise pour trouver le profil de l'utilisateur en fonction de son id</param>
    ''' <param name="dr">ensemble des donnees du fichier</param>
    ''' <returns>retourne un boolean selon le succe ou l'echec de la modification </returns>
    ''' <remarks>utilise un appel a la methode setbit pour j modifier les bit correspondants</remarks>
    Private Function UpdateTSF_HoteProfil(ByVal Hote_Id As Integer, ByVal dr As DataRow) As Boolean
        ' Any exception, such as a failed conversion of a cell or of the stored package value, is
        ' caught and reported as False.
        Try
            Dim Sql As String = ""
            Dim dsHote As New DataSet()
            Dim forfait As Integer

            Sql = "  SELECT * "
            Sql &= " FROM TSF_HoteProfil "
            Sql &= " WHERE Hote_Id = " & Hote_Id
            If Not Global.VELRELIA.Global.Variables.BDD.ExecuteSelect(Sql, "HoteProfil", dsHote) Then
                Return False
            Else
                ' Exactly one profile row must exist for the host; none or several give False
                ' without any update.
                If dsHote Is Nothing OrElse dsHote.Tables Is Nothing OrElse dsHote.Tables.Count = 0 OrElse dsHote.Tables("HoteProfil").Rows.Count <> 1 Then
                    Return False
                Else
                    ' The current package value is the starting point, so days whose column is
                    ' absent from the import keep their existing positions.
                    forfait = dsHote.Tables("HoteProfil").Rows(0)("HoteProfil_Forfait_Module")

                    If oImport._dtImportFinal.Columns.Contains("ForfaitModule_Dim") Then
                        ' Each weekday column maps to a fixed SetBit position, Dim 1 through Sam
                        ' 7; "O" calls SetBit with False, "N" with True, and any other value
                        ' leaves the position alone. Example: Lun = "N" and Mar = "O" give
                        ' SetBit(forfait, 2, True), then SetBit(result, 3, False).
                        If dr("ForfaitModule_Dim") = "O" Then
                            forfait = Global.VELRELIA.Conversion.Convert.SetBit(forfait, 1, False)
                        ElseIf dr("ForfaitModule_Dim") = "N" Then
                            forfait = Global.VELRELIA.Conversion.Convert.SetBit(forfait, 1, True)
                        End If
                    End If
                    If oImport._dtImportFinal.Columns.Contains("ForfaitModule_Lun") Then
                        If dr("ForfaitModule_Lun") = "O" Then
                            forfait = Global.VELRELIA.Conversion.Convert.SetBit(forfait, 2, False)
                        ElseIf dr("ForfaitModule_Lun") = "N" Then
                            forfait = Global.VELRELIA.Conversion.Convert.SetBit(forfait, 2, True)
                        End If
                    End If
                    If oImport._dtImportFinal.Columns.Contains("ForfaitModule_Mar") Then
                        If dr("ForfaitModule_Mar") = "O" Then
                            forfait = Global.VELRELIA.Conversion.Convert.SetBit(forfait, 3, False)
                        ElseIf dr("ForfaitModule_Mar") = "N" Then
                            forfait = Global.VELRELIA.Conversion.Convert.SetBit(forfait, 3, True)
                        End If
                    End If
                    If oImport._dtImportFinal.Columns.Contains("ForfaitModule_Mer") Then
                        If dr("ForfaitModule_Mer") = "O" Then
                            forfait = Global.VELRELIA.Conversion.Convert.SetBit(forfait, 4, False)
                        ElseIf dr("ForfaitModule_Mer") = "N" Then
                            forfait = Global.VELRELIA.Conversion.Convert.SetBit(forfait, 4, True)
                        End If
                    End If
                    If oImport._dtImportFinal.Columns.Contains("ForfaitModule_Jeu") Then
                        If dr("ForfaitModule_Jeu") = "O" Then
                            forfait = Global.VELRELIA.Conversion.Convert.SetBit(forfait, 5, False)
                        ElseIf dr("ForfaitModule_Jeu") = "N" Then
                            forfait = Global.VELRELIA.Conversion.Convert.SetBit(forfait, 5, True)
                        End If
                    End If
                    If oImport._dtImportFinal.Columns.Contains("ForfaitModule_Ven") Then
                        If dr("ForfaitModule_Ven") = "O" Then
                            forfait = Global.VELRELIA.Conversion.Convert.SetBit(forfait, 6, False)
                        ElseIf dr("ForfaitModule_Ven") = "N" Then
                            forfait = Global.VELRELIA.Conversion.Convert.SetBit(forfait, 6, True)
                        End If
                    End If
                    If oImport._dtImportFinal.Columns.Contains("ForfaitModule_Sam") Then
                        If dr("ForfaitModule_Sam") = "O" Then
                            forfait = Global.VELRELIA.Conversion.Convert.SetBit(forfait, 7, False)
                        ElseIf dr("ForfaitModule_Sam") = "N" Then
                            forfait = Global.VELRELIA.Conversion.Convert.SetBit(forfait, 7, True)
                        End If
                    End If
                End If
            End If
            ' Only the recomputed package column is written back; this point is reached only after
            ' a single profile row was read.
            Sql = "  UPDATE TSF_HoteProfil "
            Sql &= " SET "
            Sql &= "   HoteProfil_Forfait_Module = " & forfait
            Sql &= " WHERE Hote_Id = " & Hote_Id
            If Not Global.VELRELIA.Global.Variables.BDD.ExecuteUpdate(Sql) Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region "Droit Resto"
    ''' <summary>
    ''' fonction qui va remplir les données d'une hote dans la grille du droit resto
    ''' </summary>
    Private Function InsertOrUpdateGridResto(ByVal Hote_Id As Integer, ByVal dr As DataRow) As Boolean
        Try
            Dim DroitResto_Id As Integer
            Dim dsDroitResto As DataSet
            Dim drs() As DataRow
            Dim req As String = ""
            ' The list from GetGrilleResto is indexed below by the DayOfWeek integer value, Sunday
            ' 0 through Saturday 6; an entry whose text starts with "1" marks that day as granted.
            Dim array As ArrayList = GetGrilleResto(dr)
            ' All restaurant rights are loaded once so each day label can be found in memory with
            ' DataTable.Select.
            req = " SELECT *"
            req &= " FROM TSF_DroitResto"
            dsDroitResto = New DataSet
            If Not Global.VELRELIA.Global.Variables.BDD.ExecuteSelect(req, "Grille", dsDroitResto) Then
                Return False
            End If
            ' 2- Insertion (ou récupération) des Droits Resto et Hote Droit Resto
            If dsDroitResto.Tables(0).Rows.Count > 0 Then
                ' If TSF_DroitResto has no rows, this whole block is skipped: nothing is deleted
                ' or inserted and the function still returns True.
                Dim Where As String = ""

                ' 2.1- Suppression des hotes droits resto
                If Global.VELRELIA.Global.Variables.ListAppli(Global.VELRELIA.Global.Appli.Restaurant).IsActivate Then
                    ' Existing host rights are cleared before re-inserting; when the Restaurant
                    ' application is active the deletion is limited to Appli.Connexion, otherwise
                    ' the single-argument overload is used.
                    Global.VELRELIA.Global.Data.DeleteHoteDroitResto(Hote_Id, Global.VELRELIA.Global.Appli.Connexion)
                Else
                    Global.VELRELIA.Global.Data.DeleteHoteDroitResto(Hote_Id)
                End If

                For Each d As DayOfWeek In [Enum].GetValues(GetType(DayOfWeek))
                    If array(d).ToString.StartsWith("1") Then
                        Select Case d
                            Case DayOfWeek.Monday
                                ' Labels number the days with Monday as 1 and Sunday as 7, unlike
                                ' DayOfWeek where Sunday is 0.
                                Where = "DroitResto_Lib = '1-Lundi'"
                            Case DayOfWeek.Tuesday
                                Where = "DroitResto_Lib = '2-Mardi'"
                            Case DayOfWeek.Wednesday
                                Where = "DroitResto_Lib = '3-Mercredi'"
                            Case DayOfWeek.Thursday
                                Where = "DroitResto_Lib = '4-Jeudi'"
                            Case DayOfWeek.Friday
                                Where = "DroitResto_Lib = '5-Vendredi'"
                            Case DayOfWeek.Saturday
                                Where = "DroitResto_Lib = '6-Samedi'"
                            Case DayOfWeek.Sunday
                                Where = "DroitResto_Lib = '7-Dimanche'"
                        End Select

                        ' Only the first matching row's DroitResto_Id is used.
                        drs = dsDroitResto.Tables(0).Select(Where)

                        If drs.Length > 0 Then
                            DroitResto_Id = CInt(drs(0)("DroitResto_Id"))

                            ' 2.3.2- Insertion Hote Droit Resto
                            Global.VELRELIA.Global.Data.InsertHoteDroitResto(Hote_Id, DroitResto_Id)
                        Else
                            ' 2.4- Creation du droit et insertion
                            DroitResto_Id = CreateGridResto(d)
                            ' A label not yet in the table is created through CreateGridResto for
                            ' that day; -1 signals failure and aborts with False.
                            If DroitResto_Id = -1 Then
                                Return False
                            End If
                            ' 2.4.2- Insertion Hote Droit Resto
                            Global.VELRELIA.Global.Data.InsertHoteDroitResto(Hote_Id, DroitResto_Id)
                        End If
                    End If
                Next
            End If
            Return True
        Catch ex As Exception
            ' Exceptions, such as an index beyond the end of the list from GetGrilleResto, are
            ' reported as False.
            Return False
        End Try
    End Function
#End Region

End Module
