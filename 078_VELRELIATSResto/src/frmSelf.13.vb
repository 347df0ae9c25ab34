' Builds the data sets behind two journal reports and pads a monthly recap with empty rows.
' EditionJournalPassages and EditionJournalAnomalies each build one SQL SELECT from the form's
' state: the usage selection, the establishment combo, the report period, a sort selector and a
' filter object that adds joins and conditions. Each sends it through the shared BDD object and
' returns Nothing when the query fails. The anomaly report also fills a text column with readable
' anomaly labels once the rows are loaded. InsererDateButoirsRecapMois adds rows with a zero count
' to the first table of an already filled edition DataSet, at a position the caller gives.
Partial Public Class frmSelf
    Inherits VELRELIA.Forms.FormTS

#Region "Gestion des Journaux vides"

    ''' <summary>
    ''' For each day of dateDebut's month it inserts rows with NbPassage 0, one after another from
    ''' iNumRow. Because iNumRow is ByVal, the caller's position is not moved. With TriSelfGroupe
    ''' there is one row per group. With TriSelfDiv there is one row per division already present in
    ''' the table. Otherwise there is one row per host type. Example: a 30-day month with 3 groups
    ''' adds 90 rows: day 1's groups first, then day 2's, and so on. If a lookup query fails the sub
    ''' exits, and rows already inserted for earlier days stay in place.
    ''' </summary>
    Private Sub InsererDateButoirsRecapMois(ByVal dsEdition As DataSet, ByVal sUsage As String, ByVal dateDebut As Date, ByVal iNumRow As Integer, ByVal tri As VELRELIA.Global.Tri)

        ' Both parameters are read once before the day loop. CBool raises an exception if the
        ' stored value cannot be converted.
        Dim bUseStagiaire As Boolean = CBool(VELRELIA.Global.Variables.ListParametre.Item("UseStagiaire").Parametre_Valeur)
        Dim bUseCarteJetable As Boolean = CBool(VELRELIA.Global.Variables.ListParametre.Item("UseCarteJetable").Parametre_Valeur)

        'Pour chacun des jours du mois sélectionné
        For jour As Integer = 1 To System.DateTime.DaysInMonth(dateDebut.Year, dateDebut.Month)

            'Recherche de tous les groupes
            If tri = VELRELIA.Global.Tri.TriSelfGroupe Then

                ' The group list is queried again on every day of the month. On failure the sub
                ' exits rather than leaving a day partly filled.
                Dim dsAux As New DataSet
                If Not VELRELIA.Global.Variables.BDD.ExecuteSelect("SELECT * FROM TSF_Groupe", "Groupe", dsAux) Then Exit Sub

                For Each row As DataRow In dsAux.Tables(0).Rows

                    Dim rowNew As DataRow = dsEdition.Tables(0).NewRow
                    rowNew("Jour") = New Date(dateDebut.Year, dateDebut.Month, jour)
                    rowNew("Journal_Usage") = sUsage
                    rowNew("Journal_Usage_Lib") = Me.rmUsage.GetString(sUsage)
                    rowNew("Hote_EleCom_ID") = row("Groupe_Id")
                    rowNew("NbPassage") = 0
                    rowNew("Hote_EleCom") = row("Groupe_Lib")

                    ' Inserting at iNumRow and then incrementing keeps the new rows in query
                    ' order, in one contiguous block, ahead of whatever row sat at the start
                    ' position.
                    dsEdition.Tables(0).Rows.InsertAt(rowNew, iNumRow)
                    iNumRow = iNumRow + 1

                Next row

            ElseIf tri = VELRELIA.Global.Tri.TriSelfDiv Then

                Dim dsAux As New DataSet
                If Not VELRELIA.Global.Variables.BDD.ExecuteSelect("SELECT * FROM TSF_Division", "Division", dsAux) Then Exit Sub

                For Each row As DataRow In dsAux.Tables(0).Rows

                    ' Insertion dans le DataSet s'il y a au moins un passage
                    If dsEdition.Tables(0).Select("Hote_EleCom_Id=" & row("Division_Id")).Length > 0 Then
                        Dim rowNew As DataRow = dsEdition.Tables(0).NewRow
                        rowNew("Jour") = New Date(dateDebut.Year, dateDebut.Month, jour)
                        rowNew("Journal_Usage") = sUsage
                        rowNew("Journal_Usage_Lib") = Me.rmUsage.GetString(sUsage)
                        rowNew("Hote_EleCom_Id") = row("Division_Id")
                        rowNew("NbPassage") = 0
                        rowNew("Hote_EleCom") = row("Division_Divcod")

                        dsEdition.Tables(0).Rows.InsertAt(rowNew, iNumRow)
                        iNumRow = iNumRow + 1
                    End If
                Next row

            Else

                ' Loops over every integer value from ScolMatin to Stagiaire inclusive. The
                ' Stagiaire and CJ values are skipped when their parameter is off. Any value not
                ' matched by the Select Case below, CJ included, keeps an empty Hote_EleCom label.
                For i As Integer = VELRELIA.Global.TypeHote.ScolMatin To VELRELIA.Global.TypeHote.Stagiaire

                    ' Exclusions
                    If (i = VELRELIA.Global.TypeHote.Stagiaire And Not bUseStagiaire) Or _
                       (i = VELRELIA.Global.TypeHote.CJ And Not bUseCarteJetable) Then Continue For

                    Dim rowNew As DataRow = dsEdition.Tables(0).NewRow
                    rowNew("Jour") = New Date(dateDebut.Year, dateDebut.Month, jour)
                    rowNew("Journal_Usage") = sUsage
                    rowNew("Journal_Usage_Lib") = Me.rmUsage.GetString(sUsage)
                    rowNew("Hote_EleCom_ID") = i
                    rowNew("NbPassage") = 0

                    Dim sTypeHote As String = ""
                    Select Case i
                        Case VELRELIA.Global.TypeHote.ScolMatin
                            sTypeHote = Me.rmTypeHote.GetString(VELRELIA.Global.TypeHote.ScolMatin)
                        Case VELRELIA.Global.TypeHote.ScolMidi
                            sTypeHote = Me.rmTypeHote.GetString(VELRELIA.Global.TypeHote.ScolMidi)
                        Case VELRELIA.Global.TypeHote.Personnel
                            sTypeHote = Me.rmTypeHote.GetString(VELRELIA.Global.TypeHote.Personnel)
                        Case VELRELIA.Global.TypeHote.Stagiaire
                            sTypeHote = Me.rmTypeHote.GetString(VELRELIA.Global.TypeHote.Stagiaire)
                    End Select
                    rowNew("Hote_EleCom") = sTypeHote

                    dsEdition.Tables(0).Rows.InsertAt(rowNew, iNumRow)
                    iNumRow = iNumRow + 1
                Next
            End If

        Next jour

    End Sub

#End Region

    ''' <summary>
    ''' Returns a DataSet holding a "JournalPassage" table, or Nothing if ExecuteSelect fails. The
    ''' rows are successful passage acts in the period, optionally including disposable-card (jet)
    ''' rows.
    ''' </summary>
    Private Function EditionJournalPassages() As DataSet
        Dim sSQL As String = String.Empty
        Dim usageEnum As Integer
        Dim dsEdition As New DataSet
        Dim sFichier As String
        Dim sTri As String

        sFichier = VELRELIA.Global.Variables.EditionDir & "\" & CStr(VELRELIA.Edition.Self.JournalPassage) & ".xml"

        ' Création de la chaine SQL
        sSQL = "SELECT "
        ' Turns each numeric usage into its label from rmUsage, so Journal_Usage comes back as
        ' text. The ORDER BY on Journal_Usage therefore sorts by label text, not by number.
        ' Example: usage value 1 adds WHEN 1 THEN '<label>'.
        sSQL += vbTab & "CASE TSC_Journal.Journal_Usage "
        For Each usageEnum In [Enum].GetValues(GetType(VELRELIA.Global.Usage))
            sSQL += vbTab & vbTab & "WHEN " & usageEnum & " THEN '" & Me.rmUsage.GetString(usageEnum) & "' "
        Next
        sSQL += vbTab & "END AS Journal_Usage, "
        ' Rows with no host but a jet card are filled from the card side. Hote_EleCom takes the CJ
        ' type value, the name becomes "Carte Jetable " followed by Jet_Utilisateur, and the card
        ' number comes from Jet_CJ.
        sSQL += vbTab & "COALESCE(TSF_Hote.Hote_EleCom, " & CInt(VELRELIA.Global.TypeHote.CJ) & ") AS Hote_EleCom, "
        sSQL += vbTab & "TSC_Journal.Journal_Date_Heure_Action, "
        sSQL += vbTab & "COALESCE(TSF_Hote.Hote_Elenom, 'Carte Jetable ' || TSF_Jet.Jet_Utilisateur) AS Hote_Elenom, TSF_Hote.Hote_ElePre, "
        sSQL += "   COALESCE(TSC_Journal.Division_Divcod,'') as Passage_Division_Lib, "
        sSQL += vbTab & "COALESCE(TSF_Hote.Hote_Carte, TSF_Jet.Jet_CJ) AS Hote_Carte, TSF_Hote.Hote_Carte2, "
        ' A Journal_Mode that matches none of the three WHEN values yields NULL for Hote_Mode.
        sSQL += vbTab & "CASE TSC_Journal.Journal_Mode "
        sSQL += vbTab & vbTab & "WHEN " & CInt(VELRELIA.Global.FonctionCrypto.TSAvance) & " THEN '" & Me.rmMode.GetString(VELRELIA.Global.FonctionCrypto.TSAvance) & "' "
        sSQL += vbTab & vbTab & "WHEN " & CInt(VELRELIA.Global.FonctionCrypto.Normal) & " THEN '" & Me.rmMode.GetString(VELRELIA.Global.FonctionCrypto.Normal) & "' "
        sSQL += vbTab & vbTab & "WHEN " & CInt(VELRELIA.Global.FonctionCrypto.Recovery) & " THEN '" & Me.rmMode.GetString(VELRELIA.Global.FonctionCrypto.Recovery) & "' "
        sSQL += vbTab & "END AS Hote_Mode, "
        sSQL += vbTab & "TSF_Regime.Regime_Lib, "
        sSQL += vbTab & "TSC_Journal.Journal_Num_Tarif, TSC_JournalResto.JournalResto_Borne "
        sSQL += "FROM TSC_Journal "
        ' The INNER JOIN keeps only journal rows that have a JournalResto row. The LEFT JOINs keep
        ' rows that lack a host, a jet card or a regime.
        sSQL += vbTab & "INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
        sSQL += vbTab & "LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        sSQL += vbTab & "LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id "
        sSQL += vbTab & "LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "
        sSQL += vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        sSQL += vbTab & "LEFT JOIN TSF_Regime ON TSC_Journal.Regime_Id = TSF_Regime.Regime_Id "

        ' The filter object appends its joins here. The call has to come after the FROM joins and
        ' before the WHERE clause for the SQL to stay well formed.
        filterJournalPassage.CompleteJointureHisto(sSQL)

        sSQL += vbTab & "WHERE TSC_Journal.Journal_Passage_Ok "
        If filterJournalPassage.WhereValue.Length <> 0 Then
            ' The filter's condition applies only to host rows; any row with a Jet_Id passes
            ' whatever the filter holds.
            sSQL += " AND (TSC_Journal.Jet_Id Is NOT Null OR (" + filterJournalPassage.WhereValue + "))"
        End If
        If filterJournalPassage.WhereValueByBorneNum.Length <> 0 Then
            ' Turns a comma list into a VALUES list. Example: "1,3" becomes ANY( VALUES(1),(3)).
            sSQL += " AND JournalResto_Borne = ANY( VALUES(" + filterJournalPassage.WhereValueByBorneNum.Replace(",", "),(") + "))"
        End If
        If chkEditionInclureCJ.Checked = False Then
            sSQL += " AND TSF_Jet.Jet_Id Is Null "
        End If
        If Me.EditionUsage.Valeur.Length > 0 Then
            sSQL += vbTab & "AND TSC_Journal.Journal_Usage IN (" & Me.EditionUsage.Valeur & ") "
        End If
        sSQL += vbTab & "AND TSC_Journal.Journal_Acte = " & CInt(VELRELIA.Global.Acte.Passage) & " "
        ' The range is half-open: from DateDebut inclusive to the day after DateFin exclusive, so
        ' the whole of DateFin's day is included. Example: a period ending on the 31st stops
        ' before midnight of the next day.
        sSQL += vbTab & "AND TSC_Journal.Journal_Date_Heure_Action >= " & VELRELIA.Conversion.Convert.ToDateBDD(Me.tsPeriodeEdition.DateDebut.ToString) & " "
        sSQL += vbTab & "AND TSC_Journal.Journal_Date_Heure_Action < " & VELRELIA.Conversion.Convert.ToDateBDD(Me.tsPeriodeEdition.DateFin.AddDays(1).ToString) & " "
        ' A combo value of 0 means every authorised establishment. In both branches a row matches
        ' through either the host's establishment or the jet distributor's establishment.
        If Me.cboEditionEtab.Value <> 0 Then
            sSQL &= " AND (   TSF_Hote.Etab_Id       = " & CInt(Me.cboEditionEtab.Value)
            sSQL &= "      OR TSF_JetDistrib.Etab_Id = " & CInt(Me.cboEditionEtab.Value) & ") "
        Else
            sSQL += " AND (   TSF_Hote.Etab_Id       IN (" & VELRELIA.Global.Autorisation.GetListEtab() & ") "
            sSQL += "      OR TSF_JetDistrib.Etab_Id IN (" & VELRELIA.Global.Autorisation.GetListEtab() & ")) "
        End If

        ' Tri
        Select Case CType(Me.triJournalPassage.DataValue, VELRELIA.Global.Tri)
            ' Journal_Usage is always the first sort key. The Ordre direction applies only to the
            ' key chosen by the selector; the other keys stay ascending.
            Case VELRELIA.Global.Tri.TriSelfDiv
                sTri = " ORDER BY Journal_Usage, " & _
                                  "Passage_Division_Lib " & Me.triJournalPassage.Ordre.ToString() & ", " & _
                                  "TSF_Hote.Hote_EleNom, " & _
                                  "TSF_Hote.Hote_ElePre, " & _
                                  "TSC_Journal.Journal_Date_Heure_Action "
            Case VELRELIA.Global.Tri.TriDateH
                sTri = " ORDER BY Journal_Usage, " & _
                                  "TSC_Journal.Journal_Date_Heure_Action " & Me.triJournalPassage.Ordre.ToString() & ", " & _
                                  "TSF_Hote.Hote_EleNom, " & _
                                  "TSF_Hote.Hote_ElePre "
            Case Else
                sTri = " ORDER BY Journal_Usage, " & _
                                  "TSF_Hote.Hote_Elecom, " & _
                                  "TSF_Hote.Hote_EleNom " & Me.triJournalPassage.Ordre.ToString() & ", " & _
                                  "TSF_Hote.Hote_ElePre, " & _
                                  "Passage_Division_Lib, " & _
                                  "TSC_Journal.Journal_Date_Heure_Action "
        End Select
        sSQL += sTri

        'Passage à la base et récupération de la table
        If Not VELRELIA.Global.Variables.BDD.ExecuteSelect(sSQL, "JournalPassage", dsEdition) Then Return Nothing
        ' Reached only when the query succeeded. The table is named "JournalPassage" inside the
        ' returned DataSet.
        Return dsEdition

    End Function

    ''' <summary>
    ''' Returns a DataSet holding a "JournalAnomalie" table of passage acts whose Journal_Anomalie
    ''' mask is non-zero, or Nothing if the query fails. Anomaly labels are filled in after the
    ''' query. Unlike the passage report, it joins only host and regime data, so jet card details do
    ''' not appear.
    ''' </summary>
    Private Function EditionJournalAnomalies() As DataSet
        Dim dsEdition As New DataSet
        Dim sFichier As String
        Dim usageEnum As Integer
        Dim sTri As String
        Dim sSQL As String = String.Empty

        sFichier = VELRELIA.Global.Variables.EditionDir & "\" & CStr(VELRELIA.Edition.Self.JournalAnomalie) & ".xml"

        sSQL = "SELECT "
        sSQL += "CASE TSC_Journal.Journal_Usage "
        For Each usageEnum In [Enum].GetValues(GetType(VELRELIA.Global.Usage))
            sSQL += "WHEN " & usageEnum & " THEN '" & Me.rmUsage.GetString(usageEnum) & "' "
        Next
        sSQL += "END AS Journal_Usage, "

        sSQL += "TSF_Hote.Hote_EleCom, TSC_Journal.Journal_Date_Heure_Action, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, "
        sSQL += " TSC_Journal.Division_Divcod, TSF_Hote.Hote_Carte, TSF_Hote.Hote_Carte2, "
        sSQL += "CASE Journal_Mode "
        sSQL += "WHEN " & CInt(VELRELIA.Global.FonctionCrypto.TSAvance) & " THEN '" & Me.rmMode.GetString(VELRELIA.Global.FonctionCrypto.TSAvance) & "' "
        sSQL += "WHEN " & CInt(VELRELIA.Global.FonctionCrypto.Normal) & " THEN '" & Me.rmMode.GetString(VELRELIA.Global.FonctionCrypto.Normal) & "' "
        sSQL += "WHEN " & CInt(VELRELIA.Global.FonctionCrypto.Recovery) & " THEN '" & Me.rmMode.GetString(VELRELIA.Global.FonctionCrypto.Recovery) & "' "
        sSQL += "END AS Hote_Mode, "
        sSQL += "TSF_Regime.Regime_Lib, TSC_JournalResto.JournalResto_Borne, "
        ' Journal_Passage_Ok is returned under the name Journal_Force, next to the raw anomaly
        ' mask.
        sSQL += "Journal_Passage_Ok AS Journal_Force, "
        sSQL += "TSC_Journal.Journal_Anomalie, "
        'Ajout d'un champs VIDE dégeulasse !
        sSQL += "''::text AS Anomalie_Lib, "
        ' Anomalie values are used as 1-based bit positions: value n maps to mask 2^(n-1).
        ' Example: a value of 3 gives mask 4. The empty Anomalie_Lib column above is a placeholder
        ' that the loop after the query fills.
        Dim anomalieEnum As Long = 2 ^ (VELRELIA.Global.Anomalie.SoldeInsuffisant - 1)
        ' Adds a boolean column that is true when the SoldeInsuffisant bit is set in the row's
        ' mask.
        sSQL += "TSC_Journal.Journal_Anomalie & " & anomalieEnum & " = " & anomalieEnum & " As SoldeInsuffisant "
        sSQL += "FROM TSC_Journal INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
        sSQL += "LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        sSQL += "LEFT JOIN TSF_Regime ON TSC_Journal.Regime_Id = TSF_Regime.Regime_Id "

        ' As in the passage report, the filter's joins must be appended before the WHERE clause.
        filterJournalAnomalie.CompleteJointureHisto(sSQL)

        ' Conditions

        sSQL += "WHERE TSC_Journal.Journal_Anomalie > 0 "
        If Me.EditionUsage.Valeur.Length > 0 Then
            sSQL += "AND TSC_Journal.Journal_Usage IN (" & Me.EditionUsage.Valeur & ") "
        End If
        If Me.cboEditionEtab.Value <> 0 Then
            ' Only the host's establishment is compared here. A row with no host has a NULL
            ' Etab_Id, so it fails this condition.
            sSQL &= " AND TSF_Hote.Etab_Id = " & CInt(Me.cboEditionEtab.Value) & " "
        End If
        sSQL += "AND TSC_Journal.Journal_Acte = " & CInt(VELRELIA.Global.Acte.Passage) & " "
        sSQL += "AND TSC_Journal.Journal_Date_Heure_Action >= " & VELRELIA.Conversion.Convert.ToDateBDD(Me.tsPeriodeEdition.DateDebut.ToString) & " "
        sSQL += "AND TSC_Journal.Journal_Date_Heure_Action < " & VELRELIA.Conversion.Convert.ToDateBDD(Me.tsPeriodeEdition.DateFin.AddDays(1).ToString) & " "

        ' When the filter has a condition, that condition replaces the authorised-establishment
        ' restriction instead of being added to it.
        If filterJournalAnomalie.WhereValue.Length <> 0 Then
            sSQL += " AND " & filterJournalAnomalie.WhereValue
        Else
            sSQL += " AND TSF_Hote.Etab_Id IN (" & VELRELIA.Global.Autorisation.GetListEtab() & ") "
        End If
        ' -1 or Nothing means all anomaly types. Otherwise the selected value's bit must be set.
        ' Example: value 2 adds "& 2 = 2".
        If Me.cboJournalAnomalie.Value <> -1 AndAlso Me.cboJournalAnomalie.Value IsNot Nothing Then
            sSQL &= " AND TSC_Journal.Journal_Anomalie & " & (2 ^ (Me.cboJournalAnomalie.Value - 1)) & " = " & 2 ^ (Me.cboJournalAnomalie.Value - 1)
        End If
        ' When unchecked, failed passage attempts are dropped and only rows with
        ' Journal_Passage_Ok true remain.
        If chkJournalAnomalieInclureTentativesPassage.Checked = False Then
            sSQL += " AND TSC_Journal.Journal_Passage_Ok = True "
        End If

        ' Tri
        Select Case CType(Me.triJournalAnomalie.DataValue, VELRELIA.Global.Tri)
            ' This report sorts on the journal's Division_DivCod directly, because it has no
            ' Passage_Division_Lib alias.
            Case VELRELIA.Global.Tri.TriSelfDiv
                sTri = " ORDER BY Journal_Usage, " & _
                                 "TSC_Journal.Division_DivCod " & Me.triJournalAnomalie.Ordre.ToString() & ", " & _
                                 "TSF_Hote.Hote_EleNom, " & _
                                 "TSF_Hote.Hote_ElePre, " & _
                                 "TSC_Journal.Journal_Date_Heure_Action "
            Case VELRELIA.Global.Tri.TriDateH
                sTri = " ORDER BY Journal_Usage, " & _
                                 "TSC_Journal.Journal_Date_Heure_Action " & Me.triJournalAnomalie.Ordre.ToString() & ", " & _
                                 "TSF_Hote.Hote_EleNom, " & _
                                 "TSF_Hote.Hote_ElePre "
            Case Else
                sTri = " ORDER BY Journal_Usage, " & _
                                 "TSF_Hote.Hote_Elecom, " & _
                                 "TSF_Hote.Hote_EleNom " & Me.triJournalAnomalie.Ordre.ToString() & ", " & _
                                 "TSF_Hote.Hote_ElePre, " & _
                                 "TSC_Journal.Division_DivCod, " & _
                                 "TSC_Journal.Journal_Date_Heure_Action "
        End Select
        sSQL += sTri

        If Not VELRELIA.Global.Variables.BDD.ExecuteSelect(sSQL, "JournalAnomalie", dsEdition) Then Return Nothing

        Dim iAnomalie As Integer
        Dim sLibAnomalie As String
        ' Ajout Les libellé des anomalies
        For Each row As DataRow In dsEdition.Tables("JournalAnomalie").Rows
            ' A NULL mask becomes 0, so the row ends up with an empty label.
            iAnomalie = CType(VELRELIA.Conversion.Convert.SiDbNull(row("Journal_Anomalie"), VELRELIA.Conversion.Convert.RetourDbNull.ZeroParDefaut), Integer)
            sLibAnomalie = ""
            ' With a specific anomaly selected, only that label is written, and only when its bit
            ' is set. Otherwise every Anomalie value that IsBitTrue reports as set is added, with
            ' labels separated by vbNewLine. Example: a mask with two set bits gives two lines.
            If Me.cboJournalAnomalie.Value > 0 Then
                If VELRELIA.Conversion.Convert.IsBitTrue(iAnomalie, Me.cboJournalAnomalie.Value) Then
                    If sLibAnomalie.Length > 0 Then sLibAnomalie += vbNewLine
                    sLibAnomalie += Me.rmAnomalie.GetString(Me.cboJournalAnomalie.Value)
                End If
            Else
                ' usageEnum is reused here as the loop variable over the Anomalie enum values.
                For Each usageEnum In [Enum].GetValues(GetType(VELRELIA.Global.Anomalie))
                    If VELRELIA.Conversion.Convert.IsBitTrue(iAnomalie, usageEnum) Then
                        If sLibAnomalie.Length > 0 Then sLibAnomalie += vbNewLine
                        sLibAnomalie += Me.rmAnomalie.GetString(usageEnum)
                    End If
                Next
            End If
            row("Anomalie_Lib") = sLibAnomalie
        Next

        ' Each row's Anomalie_Lib now holds its labels; a row whose mask matched nothing keeps an
        ' empty string.
        Return dsEdition

    End Function

End Class
