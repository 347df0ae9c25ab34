' Builds and runs the query behind printing host cards or a list of hosts, then hands the result
' to one of two printing routines. PrintCarte first turns the option chosen in optEditionCarte
' into an extra WHERE fragment. It then assembles either the card column set or a shorter list
' column set. For cards whose layout uses a meal field, it adds per-day meal letters grouped per
' host. The rows go into the form-level dsHote; in list mode ImprimeListeCarte writes them to an
' XML file and shows them in a report form.
Imports VELRELIA.Classes
Imports System.Text
Imports VELRELIA.Global.Data
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.Conversion
Imports Infragistics.Win.UltraWinTabControl

Partial Public Class frmEtiquette
    Inherits VELRELIA.Forms.FormTS

#Region "Edition Carte compte"

    ''' <summary>
    ''' Imprime la liste des cartes sélectionnés (enregistré)
    ''' </summary>
    Private Sub PrintCarte()
        ' Holds a WHERE fragment that cases 0, 1 and 3 start with " AND", so it can be appended to
        ' the fixed WHERE clause; it stays empty when no case matches.
        Dim sFiltreCarte As String = ""

        Dim rmMode As Resources.ResourceManager

        ' Supplies the display labels for the payment mode codes used in the CASE expressions
        ' below.
        rmMode = New Resources.ResourceManager("VELRELIA.Ressources.Mode", GetType(Ressources.Ressources).Assembly)

        ' The wait cursor is set here and only put back to the arrow at the end of the method.
        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        ' The option index picks the filter source. 0 and 4 read a series text, 1 uses two bounds,
        ' 2 uses the filter control's WHERE value and 3 uses the current host.
        Select Case optEditionCarte.CheckedIndex
            Case 0, 4

                Dim iCpt As Integer
                Dim sTabSerie() As String
                Dim sTabSerieTiret() As String
                Dim sListeCarte As String = ""
                Dim lValeur As Long
                Dim ctrlSerie As Infragistics.Win.UltraWinEditors.UltraTextEditor
                ' Case 4 (list) reads its series from txtListeSerieCarte, case 0 from
                ' txtSerieCarte; the rest of the parsing is shared.
                ctrlSerie = IIf(optEditionCarte.CheckedIndex = 4, txtListeSerieCarte, txtSerieCarte)

                ' Segments are split on ';', and each is a single card number or a range "a-b".
                ' For "12;20-30;45" the result is " AND ( (TSF_Hote.Hote_Carte >= 20 AND
                ' TSF_Hote.Hote_Carte <= 30) OR  (TSF_Hote.Hote_Carte IN (12, 45)) )".
                sTabSerie = ctrlSerie.Text.Split(";"c)
                For iCpt = 0 To sTabSerie.Length - 1
                    ' A blank segment, including empty text or a trailing ';', focuses the series
                    ' field and abandons the whole print.
                    If sTabSerie(iCpt).Trim() <> String.Empty Then
                        sTabSerieTiret = sTabSerie(iCpt).Split("-"c)

                        ' A segment with more than one '-' matches neither branch and is ignored.
                        If sTabSerieTiret.Length = 1 Then
                            'La valeur comporte qu'1 seul numéro de carte
                            If Not Long.TryParse(sTabSerieTiret(0), lValeur) Then
                                ' TryParse only validates here; the untrimmed segment text, not
                                ' lValeur, is what goes into the SQL.
                                ctrlSerie.Select()
                                Exit Sub
                            End If
                            ' Single numbers are collected into one comma-separated list and
                            ' emitted as a single IN clause after the loop.
                            If sListeCarte <> "" Then
                                sListeCarte &= ", "
                            End If
                            sListeCarte &= sTabSerieTiret(0)

                        ElseIf sTabSerieTiret.Length = 2 Then
                            'La valeur comporte une borne
                            If Not Long.TryParse(sTabSerieTiret(0), lValeur) OrElse Not Long.TryParse(sTabSerieTiret(1), lValeur) Then
                                ctrlSerie.Select()
                                Exit Sub
                            End If
                            ' The first piece opens the parenthesised group with " AND (", and
                            ' later pieces join it with " OR ".
                            If sFiltreCarte.Length = 0 Then
                                sFiltreCarte &= " AND ("
                            Else
                                sFiltreCarte &= " OR "
                            End If
                            sFiltreCarte &= " (TSF_Hote.Hote_Carte >= " & sTabSerieTiret(0)
                            sFiltreCarte &= " AND TSF_Hote.Hote_Carte <= " & sTabSerieTiret(1) & ")"
                        End If
                    Else
                        ctrlSerie.Select()
                        Exit Sub
                    End If
                Next

                ' The IN list is added last, so ranges come before single numbers in the OR group.
                If sListeCarte.Length <> 0 Then
                    If sFiltreCarte.Length = 0 Then
                        sFiltreCarte &= " AND ("
                    Else
                        sFiltreCarte &= " OR "
                    End If
                    sFiltreCarte &= " (TSF_Hote.Hote_Carte IN (" & sListeCarte & ")) "
                End If
                ' Closes the group opened by " AND (".
                sFiltreCarte &= ")"

            Case 1 'Borne
                ' Case 1 takes both bounds as inclusive limits.
                sFiltreCarte = " AND TSF_Hote.Hote_Carte >= " & txtBorne1Carte.Text
                sFiltreCarte &= " AND TSF_Hote.Hote_Carte <= " & txtBorne2Carte.Text

            Case 2 'Filtre
                sFiltreCarte = filtreCarte.WhereValue

            Case 3 'Hote
                ' Case 3 restricts the output to the single host held in _Hote_Id.
                sFiltreCarte = " AND TSF_Hote.Hote_Id = " & _Hote_Id
        End Select

        Dim sSql As String

        ' Base column set for card printing; the list mode below replaces it entirely.
        sSql = "SELECT Hote_Elenom, Hote_Elepre, Hote_Carte, Hote_Carte_Codee, Hote_Carte2, " & _
                          "Hote_Naissance, Hote_Photo, HoteInfos_Identifiant, HoteInfos_EleNoet, HoteInfos_Annexe, Regime_Lib, Division_Divcod, HoteMemo_Memo1, HoteMemo_Memo2, "
        'Ajout 02/03/2011
        sSql &= " HoteInfos_Erenom, HoteInfos_Erepre, HoteInfos_Ereadr1, HoteInfos_Ereadr2, HoteInfos_Erecld, HoteInfos_Erelcom, "
        'Ajout 02/03/2011
        sSql &= " HoteInfos_Erenom_Bis, HoteInfos_Erepre_Bis, HoteInfos_Ereadr1_Bis, HoteInfos_Ereadr2_Bis, HoteInfos_Erecld_Bis, HoteInfos_Erelcom_Bis, "
        sSql &= " Etab_Nom, "
        ' Adds the school year of the current date as a constant text column on every row.
        sSql &= ToTxtBDD([Global].Data.GetAnneeScolaire(Now)) & "::text AS AnneeScolaire, "

        ' Maps each mode code to its resource label; a code not listed here yields NULL under SQL
        ' CASE rules.
        sSql &= "CASE TSF_Hote.Hote_Mode "
        sSql &= "WHEN " & [Global].Mode.Forfait & " THEN '" & rmMode.GetObject(CStr([Global].Mode.Forfait)) & "' "
        sSql &= "WHEN " & [Global].Mode.ForfaitModule & " THEN '" & rmMode.GetObject(CStr([Global].Mode.ForfaitModule)) & "' "
        sSql &= "WHEN " & [Global].Mode.Argent & " THEN '" & rmMode.GetObject(CStr([Global].Mode.Argent)) & "' "
        sSql &= "END AS Hote_Mode "


        ' Becomes True only when the card layout contains a breakfast, lunch or dinner field; it
        ' then drives the extra columns, the usage join and the GROUP BY.
        Dim bUsage As Boolean = False

        ' List mode overwrites the whole SELECT, so bUsage stays False and no GROUP BY is added.
        ' Bareme_Lib is an empty constant column.
        If optEditionCarte.CheckedIndex = 4 Then
            'Cas de la liste
            sSql = "SELECT TSF_Hote.Hote_Id, Hote_Elenom, Hote_Elepre, Hote_Carte, "
            sSql &= "Hote_Elecom As Hote_Elecom_Id,"
            sSql &= "CASE Hote_Elecom "
            sSql &= "WHEN " & [Global].TypeHote.Eleve & " THEN '" & rmTypeHote.GetString(CStr([Global].TypeHote.Eleve)) & "' "
            sSql &= "WHEN " & [Global].TypeHote.Stagiaire & " THEN '" & rmTypeHote.GetString(CStr([Global].TypeHote.Stagiaire)) & "' "
            sSql &= "WHEN " & [Global].TypeHote.Commensal & " THEN '" & rmTypeHote.GetString(CStr([Global].TypeHote.Commensal)) & "' "
            sSql &= "END AS Hote_Elecom, "

            sSql &= "CASE Hote_Mode "
            sSql &= "WHEN " & [Global].Mode.Forfait & " THEN '" & rmMode.GetString(CStr([Global].Mode.Forfait)) & "' "
            sSql &= "WHEN " & [Global].Mode.ForfaitModule & " THEN '" & rmMode.GetString(CStr([Global].Mode.ForfaitModule)) & "' "
            sSql &= "WHEN " & [Global].Mode.Argent & " THEN '" & rmMode.GetString(CStr([Global].Mode.Argent)) & "' "
            sSql &= "END AS Hote_Mode, "
            sSql &= " Division_Divcod, Regime_Lib, '' As Bareme_Lib "

        Else
            'Cas du formuaire étiquette
            Dim cp As String
            ' Each configured field is a 1-based position in the ChampsEtiquetteCarte values. The
            ' first field that is a meal field sets bUsage; other fields are skipped.
            For Each cp In cfgEtiquette.ListeChampsCarte
                If [Enum].GetValues(GetType(ChampsEtiquetteCarte))(CInt(cp) - 1) <> ChampsEtiquetteCarte.PetitDejeuner AndAlso _
                   [Enum].GetValues(GetType(ChampsEtiquetteCarte))(CInt(cp) - 1) <> ChampsEtiquetteCarte.Dejeuner AndAlso _
                   [Enum].GetValues(GetType(ChampsEtiquetteCarte))(CInt(cp) - 1) <> ChampsEtiquetteCarte.Diner Then
                    Continue For
                End If
                bUsage = True
                Exit For
            Next
        End If

        ' The leading comma continues after the Hote_Mode column of the base SELECT.
        If bUsage Then
            sSql &= ", "
            ' Each day's SUM counts joined usage rows for the Self application, this meal and that
            ' day; a count above zero gives the day letter, otherwise '-'. Breakfast on Monday and
            ' Thursday only gives "L--J---".
            sSql &= " CASE(SUM(CASE HotePlageHoraireUsage.Appli_Id = " & [Global].Appli.Self & " AND HotePlageHoraireUsage.Usage = " & [Global].Usage.Petit_Dejeuner & " AND HotePlageHoraireUsage.Lundi    WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean WHEN True THEN 'L' ELSE '-' END || "
            sSql &= " CASE(SUM(CASE HotePlageHoraireUsage.Appli_Id = " & [Global].Appli.Self & " AND HotePlageHoraireUsage.Usage = " & [Global].Usage.Petit_Dejeuner & " AND HotePlageHoraireUsage.Mardi    WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean WHEN True THEN 'M' ELSE '-' END || "
            sSql &= " CASE(SUM(CASE HotePlageHoraireUsage.Appli_Id = " & [Global].Appli.Self & " AND HotePlageHoraireUsage.Usage = " & [Global].Usage.Petit_Dejeuner & " AND HotePlageHoraireUsage.Mercredi WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean WHEN True THEN 'M' ELSE '-' END || "
            sSql &= " CASE(SUM(CASE HotePlageHoraireUsage.Appli_Id = " & [Global].Appli.Self & " AND HotePlageHoraireUsage.Usage = " & [Global].Usage.Petit_Dejeuner & " AND HotePlageHoraireUsage.Jeudi    WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean WHEN True THEN 'J' ELSE '-' END || "
            sSql &= " CASE(SUM(CASE HotePlageHoraireUsage.Appli_Id = " & [Global].Appli.Self & " AND HotePlageHoraireUsage.Usage = " & [Global].Usage.Petit_Dejeuner & " AND HotePlageHoraireUsage.Vendredi WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean WHEN True THEN 'V' ELSE '-' END || "
            sSql &= " CASE(SUM(CASE HotePlageHoraireUsage.Appli_Id = " & [Global].Appli.Self & " AND HotePlageHoraireUsage.Usage = " & [Global].Usage.Petit_Dejeuner & " AND HotePlageHoraireUsage.Samedi   WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean WHEN True THEN 'S' ELSE '-' END || "
            sSql &= " CASE(SUM(CASE HotePlageHoraireUsage.Appli_Id = " & [Global].Appli.Self & " AND HotePlageHoraireUsage.Usage = " & [Global].Usage.Petit_Dejeuner & " AND HotePlageHoraireUsage.Dimanche WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean WHEN True THEN 'D' ELSE '-' END As PetitDejeuner, "

            ' Same seven-letter pattern for lunch.
            sSql &= " CASE(SUM(CASE HotePlageHoraireUsage.Appli_Id = " & [Global].Appli.Self & " AND HotePlageHoraireUsage.Usage = " & [Global].Usage.Dejeuner & " AND HotePlageHoraireUsage.Lundi    WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean WHEN True THEN 'L' ELSE '-' END || "
            sSql &= " CASE(SUM(CASE HotePlageHoraireUsage.Appli_Id = " & [Global].Appli.Self & " AND HotePlageHoraireUsage.Usage = " & [Global].Usage.Dejeuner & " AND HotePlageHoraireUsage.Mardi    WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean WHEN True THEN 'M' ELSE '-' END || "
            sSql &= " CASE(SUM(CASE HotePlageHoraireUsage.Appli_Id = " & [Global].Appli.Self & " AND HotePlageHoraireUsage.Usage = " & [Global].Usage.Dejeuner & " AND HotePlageHoraireUsage.Mercredi WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean WHEN True THEN 'M' ELSE '-' END || "
            sSql &= " CASE(SUM(CASE HotePlageHoraireUsage.Appli_Id = " & [Global].Appli.Self & " AND HotePlageHoraireUsage.Usage = " & [Global].Usage.Dejeuner & " AND HotePlageHoraireUsage.Jeudi    WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean WHEN True THEN 'J' ELSE '-' END || "
            sSql &= " CASE(SUM(CASE HotePlageHoraireUsage.Appli_Id = " & [Global].Appli.Self & " AND HotePlageHoraireUsage.Usage = " & [Global].Usage.Dejeuner & " AND HotePlageHoraireUsage.Vendredi WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean WHEN True THEN 'V' ELSE '-' END || "
            sSql &= " CASE(SUM(CASE HotePlageHoraireUsage.Appli_Id = " & [Global].Appli.Self & " AND HotePlageHoraireUsage.Usage = " & [Global].Usage.Dejeuner & " AND HotePlageHoraireUsage.Samedi   WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean WHEN True THEN 'S' ELSE '-' END || "
            sSql &= " CASE(SUM(CASE HotePlageHoraireUsage.Appli_Id = " & [Global].Appli.Self & " AND HotePlageHoraireUsage.Usage = " & [Global].Usage.Dejeuner & " AND HotePlageHoraireUsage.Dimanche WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean WHEN True THEN 'D' ELSE '-' END As Dejeuner, "

            ' Same pattern for dinner, and the last column has no trailing comma because FROM
            ' follows.
            sSql &= " CASE(SUM(CASE HotePlageHoraireUsage.Appli_Id = " & [Global].Appli.Self & " AND HotePlageHoraireUsage.Usage = " & [Global].Usage.Diner & " AND HotePlageHoraireUsage.Lundi    WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean WHEN True THEN 'L' ELSE '-' END || "
            sSql &= " CASE(SUM(CASE HotePlageHoraireUsage.Appli_Id = " & [Global].Appli.Self & " AND HotePlageHoraireUsage.Usage = " & [Global].Usage.Diner & " AND HotePlageHoraireUsage.Mardi    WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean WHEN True THEN 'M' ELSE '-' END || "
            sSql &= " CASE(SUM(CASE HotePlageHoraireUsage.Appli_Id = " & [Global].Appli.Self & " AND HotePlageHoraireUsage.Usage = " & [Global].Usage.Diner & " AND HotePlageHoraireUsage.Mercredi WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean WHEN True THEN 'M' ELSE '-' END || "
            sSql &= " CASE(SUM(CASE HotePlageHoraireUsage.Appli_Id = " & [Global].Appli.Self & " AND HotePlageHoraireUsage.Usage = " & [Global].Usage.Diner & " AND HotePlageHoraireUsage.Jeudi    WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean WHEN True THEN 'J' ELSE '-' END || "
            sSql &= " CASE(SUM(CASE HotePlageHoraireUsage.Appli_Id = " & [Global].Appli.Self & " AND HotePlageHoraireUsage.Usage = " & [Global].Usage.Diner & " AND HotePlageHoraireUsage.Vendredi WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean WHEN True THEN 'V' ELSE '-' END || "
            sSql &= " CASE(SUM(CASE HotePlageHoraireUsage.Appli_Id = " & [Global].Appli.Self & " AND HotePlageHoraireUsage.Usage = " & [Global].Usage.Diner & " AND HotePlageHoraireUsage.Samedi   WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean WHEN True THEN 'S' ELSE '-' END || "
            sSql &= " CASE(SUM(CASE HotePlageHoraireUsage.Appli_Id = " & [Global].Appli.Self & " AND HotePlageHoraireUsage.Usage = " & [Global].Usage.Diner & " AND HotePlageHoraireUsage.Dimanche WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean WHEN True THEN 'D' ELSE '-' END As Diner "
        End If

        ' The inner join keeps only hosts that have an info row; the other joins are left joins,
        ' so a missing establishment, division, regime or memo leaves NULL columns.
        sSql &= "FROM TSF_Hote INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
        sSql &= "LEFT JOIN TSF_Etab ON TSF_Hote.Etab_Id = TSF_Etab.Etab_Id "
        sSql &= "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        sSql &= "LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        sSql &= "LEFT JOIN TSF_HoteMemo ON TSF_Hote.Hote_Id = TSF_HoteMemo.Hote_Id "

        ' The SUM columns above refer to this table, so the join and those columns must be added
        ' together.
        If bUsage Then
            sSql &= "LEFT JOIN HotePlageHoraireUsage ON HotePlageHoraireUsage.Hote_Id = TSF_Hote.Hote_Id "
        End If

        ' Keeps hosts with no division or in a division not marked as outgoing.
        sSql &= "WHERE (TSF_Hote.Division_Id Is Null OR Division_Sortante = False) "

        ' Hosts without a card number (NULL or 0) are always excluded on the ImpressionCarte tab.
        ' On the Carte tab they are excluded unless chkInclureHoteSansCarte is checked.
        If (tabEtiquette.SelectedTab.Key = "Carte" AndAlso Not chkInclureHoteSansCarte.Checked) OrElse _
           tabEtiquette.SelectedTab.Key = "ImpressionCarte" Then
            sSql &= " AND (    TSF_Hote.Hote_Carte IS NOT Null "
            sSql &= "      AND TSF_Hote.Hote_Carte <> 0) "
        End If
        ' Limits rows to the establishments returned by the authorization list.
        sSql &= " AND TSF_Hote.Etab_Id IN (" & [Global].Autorisation.GetListEtab() & ") "
        ' Appends the filter built at the top; with no matching option it adds nothing.
        sSql &= sFiltreCarte & " "

        If bUsage Then
            ' Needed because the meal columns aggregate over usage rows, so every plain selected
            ' column must be listed here to get one row per host.
            sSql &= " GROUP BY TSF_Hote.Hote_Id, Hote_Elenom, Hote_Elepre, Hote_Carte, Hote_Carte2, " & _
                    "Hote_Naissance, Hote_Photo, HoteInfos_Identifiant, HoteInfos_EleNoet, HoteInfos_Annexe, Regime_Lib, Division_Divcod, HoteMemo_Memo1, HoteMemo_Memo2, "
            'Ajout 02/03/2011
            sSql &= " HoteInfos_Erenom, HoteInfos_Erepre, HoteInfos_Ereadr1, HoteInfos_Ereadr2, HoteInfos_Erecld, HoteInfos_Erelcom, "
            'Ajout 02/03/2011
            sSql &= " HoteInfos_Erenom_Bis, HoteInfos_Erepre_Bis, HoteInfos_Ereadr1_Bis, HoteInfos_Ereadr2_Bis, HoteInfos_Erecld_Bis, HoteInfos_Erelcom_Bis, "
            sSql &= " TSF_Hote.Hote_Mode, Etab_Nom "
        End If

        ' Sort column and direction come from cboTriCarte; an unlisted value leaves the query
        ' without ORDER BY.
        Select Case CInt(cboTriCarte.DataValue)
            Case Tri.Nom
                sSql &= "ORDER BY Hote_Elenom " & cboTriCarte.Ordre.ToString & ", Hote_Elepre " & cboTriCarte.Ordre.ToString & " "
            Case Tri.Division
                sSql &= "ORDER BY Division_Divcod " & cboTriCarte.Ordre.ToString & ", Hote_Elenom, Hote_Elepre "
            Case Tri.NumCarte
                sSql &= "ORDER BY Hote_Carte " & cboTriCarte.Ordre.ToString & ", Hote_Elenom, Hote_Elepre "
        End Select

        ' dsHote is a form-level field replaced on every call; the list path receives it as an
        ' argument.
        dsHote = New DataSet

        ' On a query error the message is shown, and execution continues to restore the cursor.
        If Not [Global].Variables.BDD.ExecuteSelect(sSql, "Hote", dsHote) Then
            MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' With no rows, an information message is shown and the method returns before
            ' printing.
            If dsHote.Tables(0).Rows.Count = 0 Then
                MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxImpressionVide"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            If optEditionCarte.CheckedIndex = 4 Then
                'Liste
                ImprimeListeCarte(dsHote)
            Else
                'Impression des cartes
                Imprime.PageTest = False
                ' PageTest is cleared first so the real labels print rather than a test page.
                ImprimeEtiquette()
            End If
        End If

        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Fleche)
    End Sub

    ''' <summary>
    ''' Writes the list dataset to an XML file named after the report number, then opens the report
    ''' form on the card printer with a title and the series text as filter caption.
    ''' </summary>
    Private Sub ImprimeListeCarte(ByVal dsEdition As DataSet)
        Dim _etat As VELRELIA.Crystal.frmCrystal
        Dim NomColonne As Hashtable
        Dim cEditionDir As String
        Dim nomEtat As Integer
        Dim MainTitle As String
        Dim Filtre As String
        ' The report number from below is later appended to this directory to form the XML file
        ' name.
        cEditionDir = [Global].Variables.EditionDir & "\"

        MainTitle = String.Empty
        Filtre = String.Empty
        NomColonne = New Hashtable

        ' The same number names the XML file and selects the report in PrintEtat.
        nomEtat = 5001

        MainTitle = "LISTE DES HOTES "
        Filtre = "Filtre série: " & txtListeSerieCarte.Text

        ' Renamed before writing, so the XML holds the table under this name.
        dsEdition.Tables(0).TableName = "EditionSimple"

        ' Passed to the report through the NomColonne hashtable along with the title and filter.
        NomColonne.Add("bAfficherTranche", False)

        cEditionDir &= nomEtat.ToString & ".xml"

        ' An empty dataset shows a message and stops before any file is written.
        If dsEdition Is Nothing OrElse dsEdition.Tables(0).Rows.Count = 0 Then
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Try
            ' Any previous file for this report is removed before the new one is written.
            If System.IO.File.Exists(cEditionDir) Then
                System.IO.File.Delete(cEditionDir)
            End If

            ' WriteSchema stores the column types in the file along with the rows.
            dsEdition.WriteXml(cEditionDir, XmlWriteMode.WriteSchema)

            ' The report form is created for the printer chosen in SelectPrinterCarte.
            _etat = New VELRELIA.Crystal.frmCrystal(SelectPrinterCarte.PrinterName)

            _etat.PrintEtat(nomEtat, 1, MainTitle, Filtre, NomColonne)

            ' The form is shown modally and disposed only after the user closes it.
            _etat.ShowDialog()
            _etat.Dispose()

        Catch ex As Exception
            ' Any failure while writing the file or showing the report is reported in a message
            ' box instead of propagating.
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


#End Region

End Class
