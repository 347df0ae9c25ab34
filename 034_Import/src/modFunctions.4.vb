' Builds one preview row from each imported source row, normalises the known columns, and appends
' the result to the shared preview table held by modMain.oImport. Most text passes through
' FormatValue. Code columns are translated through fMain's association grids, yes/no and sex
' values are reduced to fixed letters, and empty dates default to today. The Regime_Lib column
' also resolves the mode and tariff, and it can reject the row by returning False. When that
' happens nothing is added to the preview. Host ids supplied by the caller are applied after the
' column loop.
Option Strict Off
Option Explicit On

Imports VELRELIA.Global
Imports VELRELIA.Global.Variables
Imports Microsoft.VisualBasic.FileIO
Imports System.Data.OleDb

Partial Module modFunctions

    ''' <summary>
    ''' Optional integers use -1 to mean "not supplied". Returns True only when a row was actually
    ''' added to the preview table.
    ''' </summary>
    Private Function InsertRowPreview(ByVal row As DataRow, ByVal EtatFiche As StatusFiche, Optional ByVal Hote_Id As Integer = -1, Optional ByVal Hote_Elecom As Integer = -1, Optional ByVal Regime_Id As Integer = -1, Optional ByVal Hote_Mode As Integer = -1, Optional ByVal Tarif_Id As Integer = -1) As Boolean

        Dim myRow As DataRow
        Dim tmpValue As String
        Dim dc As DataColumn
        Dim sVal As String

        ' The new row stays detached until Rows.Add at the end, so every early Return False leaves
        ' the preview table unchanged.
        myRow = modMain.oImport._dtPreview.NewRow()
        For Each dc In row.Table.Columns
            ' DBNull becomes an empty string, so the Length and Trim checks below never see null.
            ' The Select has no Else, so columns not listed keep their default in myRow.
            Dim value As String = CStr(VELRELIA.Conversion.Convert.SiDbNull(row(dc.ColumnName), VELRELIA.Conversion.Convert.RetourDbNull.ChaineVide))
            Select Case dc.ColumnName
                Case "Hote_Elenom", "Hote_Elepre", "HoteInfos_Identifiant", "HoteInfos_Erenom", "HoteInfos_Erepre", "HoteInfos_Ereadr1", "HoteInfos_Ereadr2", "HoteInfos_Erelcom", "HoteInfos_Tel_Bur", "HoteInfos_Tel_Dom", "HoteInfos_Erenom_Bis", "HoteInfos_Erepre_Bis", "HoteInfos_Ereadr1_Bis", "HoteInfos_Ereadr2_Bis", "HoteInfos_Erelcom_Bis", "HoteInfos_Tel_Bur_Bis", "HoteInfos_Tel_Dom_Bis", "HoteInfos_Gsm_Tuteur_Bis", "HoteInfos_Mail2_Bis", "HoteInfos_Gsm_Tuteur", "HoteInfos_Mail2", "HoteInfos_Ine", "Hote_Pwd", "Hote_Carte", "Hote_Carte_Expiration", "Hote_Carte2", "HoteInfos_Web", "Hote_Photo", "HoteInfos_Mail1", "RespFinancier_Nom", "RespFinancier_Prenom", "HoteRib_Rib", "HoteRib_Iban", "HoteRib_Bic", "HoteRib_Titulaire", "HoteRib_Code_Paiement", "HoteRib_Lieu_Compens", "HoteRib_Etab_Payeur", "Solde_Self", "Solde_Cafet", "Solde_Photocopie", "Bourse_NbTaux", "Opposition_Raison", "Encaiss_Montant", "Encaiss_EtabPayeur", "Encaiss_LieuCompens", "Encaiss_Titulaire", "Encaiss_NumCheque", "Encaiss_Detail", "AideELRETRA_Montant", "HoteInfos_Revenu_Fiscal", "HoteInfos_Nb_Enfants_Charge", "Creance_Revenu_Fiscal", "Creance_Nb_Enfants_Charge"
                    myRow(dc.ColumnName) = modMain.oImport.FormatValue(value, dc.ColumnName)
                Case "Opposition_Debut", "Opposition_Fin", "Encaiss_DateAction"
                    ' An empty date defaults to today, formatted as dd/MM/yy.
                    myRow(dc.ColumnName) = IIf(value.Length = 0, Now.ToString("dd/MM/yy"), modMain.oImport.FormatValue(value, dc.ColumnName))
                Case "Opposition_HeureDebut"
                    ' An empty start time defaults to midnight today; the end-time case below uses
                    ' 23:59, so together they cover the whole day.
                    myRow(dc.ColumnName) = IIf(value.Length = 0, Now.ToString("dd/MM/yy 00:00"), modMain.oImport.FormatValue(value, dc.ColumnName))
                Case "Opposition_HeureFin"
                    myRow(dc.ColumnName) = IIf(value.Length = 0, Now.ToString("dd/MM/yy 23:59"), modMain.oImport.FormatValue(value, dc.ColumnName))
                Case "HoteInfos_Elenoet", "HoteInfos_Ereno", "HoteInfos_Erecld", "HoteInfos_Erecld_Bis"
                    ' Blank identifiers leave the column unset instead of padding them to "00000".
                    If value.Trim() = "" Then Continue For
                    ' Values are left-padded to five digits, e.g. "123" becomes "00123"; values
                    ' already five characters or longer are unchanged.
                    myRow(dc.ColumnName) = modMain.oImport.FormatValue(value, dc.ColumnName).ToString().Trim().PadLeft(5, "0"c)
                Case "Hote_Elesexe"
                    ' Comparison is case-insensitive, so "h" and "m" both become "M". Any other
                    ' value, including empty, is stored as empty.
                    Select Case value.ToUpper()
                        Case "F"
                            value = "F"

                        Case "H", "M"
                            value = "M"

                        Case Else
                            value = String.Empty
                    End Select

                    myRow(dc.ColumnName) = value

                Case "Hote_Naissance"
                    myRow(dc.ColumnName) = value

                Case "Groupe_Lib" ' Association
                    ' When no association matches, the raw value is kept and formatted as it
                    ' stands.
                    tmpValue = fMain.GetAssoValue(GrilleAssociation.Groupe, value, False)
                    If tmpValue <> "" Then value = tmpValue
                    myRow(dc.ColumnName) = modMain.oImport.FormatValue(value, dc.ColumnName)

                Case "Division_Divcod" ' Association
                    tmpValue = fMain.GetAssoValue(GrilleAssociation.Division, value, False)
                    If tmpValue <> "" Then value = tmpValue
                    myRow(dc.ColumnName) = modMain.oImport.FormatValue(value, dc.ColumnName)

                Case "HoteInfos_Redoublant" ' Association
                    sVal = fMain.GetAssoValue(GrilleAssociation.Redoublant, value, False)
                    ' Any non-empty association result counts as True, and an unmatched value
                    ' counts as False.
                    myRow(dc.ColumnName) = IIf(sVal = String.Empty, False, True)

                Case "DroitRestoGrille_Lun", "DroitRestoGrille_Mar", "DroitRestoGrille_Mer", "DroitRestoGrille_Jeu", "DroitRestoGrille_Ven", "DroitRestoGrille_Sam", "DroitRestoGrille_Dim", "ForfaitModule_Lun", "ForfaitModule_Mar", "ForfaitModule_Mer", "ForfaitModule_Jeu", "ForfaitModule_Ven", "ForfaitModule_Sam", "ForfaitModule_Dim", "HoteRib_AutorisePrelev"
                    ' "vrai" becomes "O" and "0" becomes "N". An unlisted word such as "yes" falls
                    ' to Else and is stored as empty.
                    Select Case value.ToUpper().Trim()
                        Case "O", "1", "V", "VRAI", "TRUE", "OUI", "X"
                            value = "O"
                        Case "N", "0", "F", "FAUX", "FALSE", "NON"
                            value = "N"
                        Case Else
                            value = String.Empty
                    End Select
                    myRow(dc.ColumnName) = value

                Case "Bourse_Part" ' Association
                    ' Unlike Groupe_Lib, an unmatched value is cleared instead of kept.
                    If value <> String.Empty Then
                        sVal = fMain.GetAssoValue(GrilleAssociation.BoursePart, value)
                        If sVal <> "" Then
                            value = sVal
                        Else
                            value = String.Empty
                        End If
                    End If
                    myRow(dc.ColumnName) = value

                Case "Bourse_Taux" ' Association
                    If value <> String.Empty Then
                        ' This lookup is also keyed on the same source row's Bourse_NbTaux value,
                        ' so the source table must contain that column.
                        Dim sKeyNbTaux As String = CStr(VELRELIA.Conversion.Convert.SiDbNull(row("Bourse_NbTaux"), VELRELIA.Conversion.Convert.RetourDbNull.ChaineVide))
                        sVal = fMain.GetAssoValue(GrilleAssociation.BourseTaux, value, sKeyNbTaux)
                        If sVal <> "" Then
                            value = sVal
                        Else
                            value = String.Empty
                        End If
                    End If
                    myRow(dc.ColumnName) = value

                Case "Regime_Lib" ' Association
                    ' Set only when the regime is empty and the caller supplied Regime_Id; the
                    ' caller's mode and tariff are then used as given.
                    Dim bDefaultValue As Boolean = False
                    If value = String.Empty Then
                        If Regime_Id <> -1 Then
                            bDefaultValue = True
                        Else

                            ' Without a Regime_Id, the column's default value is used instead. A
                            ' new record with no default is rejected.
                            Dim tmpRegime As String = fMain.GetDefautValue(dc.ColumnName)
                            If tmpRegime = String.Empty AndAlso EtatFiche = StatusFiche.Nouvelle Then
                                Return False
                            End If
                            value = tmpRegime
                        End If
                    Else
                        sVal = fMain.GetAssoValue(GrilleAssociation.Regime, value)
                        If sVal = String.Empty Then
                            ' Le Régime n'existe pas dans la table ASSOLIGNES, on le créer si l'import se fait par une fiche élève
                            If modMain.oImport.ParLigneDeCommande AndAlso modMain.oImport.TypeDonnees = TypeDonnees.Fiche Then
                                ' Only a command-line import of record-type data creates a regime
                                ' that is missing. An empty or -1 result rejects the row.
                                value = VELRELIA.Global.Data.GetRegimeId(value, True)
                                If value = String.Empty OrElse value = -1 Then
                                    Return False
                                End If
                            Else
                                Return False
                            End If
                        Else
                            value = sVal
                        End If
                    End If

                    If bDefaultValue Then
                        ' A tariff of 0 is stored as DBNull rather than as an id.
                        myRow("Hote_Mode") = Hote_Mode
                        myRow("Tarif_Id") = IIf(Tarif_Id = 0, DBNull.Value, Tarif_Id)
                        myRow("Regime_Lib") = Regime_Id
                    Else
                        Dim iMode As Integer = -1
                        Dim iTarif As Integer = -1
                        If Not fMain Is Nothing Then
                            ' Lookup errors are ignored, so iMode and iTarif stay -1 and the
                            ' fallback below is tried.
                            Try
                                fMain.GetRegimeModeTarif(value, iMode, iTarif)
                            Catch
                            End Try
                        End If
                        If iMode = -1 Or iTarif = -1 Then
                            ' The fallback runs only for numeric regime values, and a failed
                            ' fallback rejects the row. A non-numeric value skips it and leaves
                            ' both results at -1.
                            If Integer.TryParse(value, Nothing) AndAlso Not VELRELIA.Global.Data.GetModeTarifParDefautSelonRegime(value, iMode, iTarif) Then
                                Return False
                            End If
                        End If
                        ' A new record whose mode or tariff is still unknown is accepted only for
                        ' command-line record imports. It then gets EleveSeul mode and no tariff.
                        If (iMode = -1 Or iTarif = -1) AndAlso EtatFiche = StatusFiche.Nouvelle Then
                            ' Le Régime n'existe pas dans la FicheRégime, on le créer si l'import se fait par une fiche élève
                            If modMain.oImport.ParLigneDeCommande AndAlso modMain.oImport.TypeDonnees = TypeDonnees.Fiche Then
                                myRow("Hote_Mode") = Mode.EleveSeul
                                myRow("Tarif_Id") = DBNull.Value
                            Else
                                Return False
                            End If

                        Else

                            ' Missing parts are taken from the caller's parameters, and a negative
                            ' parameter rejects the row. Example: iMode -1 with Hote_Mode 2 gives
                            ' mode 2, but with the default Hote_Mode -1 it returns False.
                            If iMode = -1 Then
                                If Hote_Mode < 0 Then Return False
                                iMode = Hote_Mode
                            End If
                            If iTarif = -1 Then
                                If Tarif_Id < 0 Then Return False
                                iTarif = Tarif_Id
                            End If

                            myRow("Hote_Mode") = IIf(iMode = -1, Hote_Mode, iMode)
                            ' As in the default branch, a tariff of 0 is stored as DBNull.
                            myRow("Tarif_Id") = IIf(iTarif = 0, DBNull.Value, iTarif)
                        End If

                        myRow("Regime_Lib") = value
                    End If

            End Select
        Next
        ' New records take the host type and establishment from the current import.
        If EtatFiche = StatusFiche.Nouvelle Then
            myRow("Hote_Elecom") = modMain.oImport.TypeHote
            myRow("Etab_Id") = modMain.oImport.Etab
        End If
        ' This runs after the new-record block, so a supplied Hote_Id also overrides Hote_Elecom
        ' for new records.
        If Hote_Id <> -1 Then
            myRow("Hote_Id") = Hote_Id
            myRow("Hote_Elecom") = Hote_Elecom
            myRow("Etab_Id") = modMain.oImport.Etab
        End If

        ' Every accepted row starts selected and records its EtatFiche status.
        myRow("Selection") = True
        myRow("EtatFiche") = EtatFiche
        modMain.oImport._dtPreview.Rows.Add(myRow)
        Return True

    End Function

End Module
