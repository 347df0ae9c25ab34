' Builds a debt file in the ROLMRE disk format from the invoice edition DataSet, prints a listing
' of it, and reloads the invoice form's tabs. CreationFichierROLMRE fills a parameter dialog from
' ConfigTS and the invoice period, then creates a DiskROLMRE and calls PreparationDataHoteROLMRE.
' That method adds one Hote row per invoice, calls PreparerPassageROLMRE for the Passage rows, and
' then adds the recap table. After generation succeeds on a new issue, the resulting codes are
' copied back onto the dsEdition rows, and the next role and debt numbers are saved to the config.
' Both builders read dsEdition's Hote table in row order and compare each row only with the
' previous one, so rows of one client or invoice must be contiguous.
Imports VELRELIA.Edition
Imports VELRELIA.Global.Variables
Imports Microsoft.VisualBasic.Strings
Imports VELRELIA.ControlsActif
Imports VELRELIA.Database
Imports VELRELIA.ControlsLook

Partial Class frmFacture
    Inherits VELRELIA.Forms.FormTS

#Region " Edition des factures en format Disk pour le ROLMRE "

    ''' <summary>
    ''' Returns True only if the dialog is confirmed, preparation succeeds, at least one Hote row
    ''' exists and GenererDiskROLMRE succeeds. With bDuplicata the dialog message is hidden, the
    ''' history period is used, and neither dsEdition nor the config is changed.
    ''' </summary>
    Public Function CreationFichierROLMRE(ByVal Etab_Id As Integer, ByVal dsEdition As DataSet, ByVal bDuplicata As Boolean) As Boolean
        Dim AnneeCivileExercice As Integer
        Dim dateDebut As Date
        Dim dateFin As Date
        Dim f As New frmDiskROLMREInfo

        ' The compensation date defaults to tomorrow, and the user can change it in the dialog.
        f.DateCompensation = Date.Today.AddDays(1)
        f.Etab_Id = Etab_Id
        f.TypeDisk = DiskROLMRE.TypeDiskROLMRE.FactureTS

        f.CodeCollectivite = ConfigTS.Value("sRolmreCodeCollectivite", "")
        ' NatureRole is set only when the stored value is numeric; otherwise the dialog keeps its
        ' own value.
        If IsNumeric(ConfigTS.Value("sRolmreNatureRole", "")) Then f.NatureRole = CInt(ConfigTS.Value("sRolmreNatureRole", ""))
        f.CodeRecette = ConfigTS.Value("sRolmreCodeRecette", "")
        f.Imputation = ConfigTS.Value("sRolmreImputation", "")
        ' These CInt calls expect numeric stored values, because CInt raises an exception on
        ' non-numeric text.
        f.NumTitre = CInt(ConfigTS.Value("sRolmreNumTitre", 0))
        f.CodePeriode = 0
        f.NumRole = CInt(ConfigTS.Value("sRolmreNumRole", 1))
        f.NumPremiereDette = CInt(ConfigTS.Value("sRolmreNumPremiereDette", 1))

        ' The exercise year always comes from the history period's end, even when the label dates
        ' below come from the invoice period.
        AnneeCivileExercice = tsPeriodeHisto.DateFin.Year
        dateDebut = tsPeriodeHisto.DateDebut
        dateFin = tsPeriodeHisto.DateFin

        ' A new issue labels debts with the current invoice period, while a duplicate reuses the
        ' history period.
        If bDuplicata Then
            f.AfficherMessage = False
            dateDebut = tsPeriodeHisto.DateDebut
            dateFin = tsPeriodeHisto.DateFin
        Else
            f.AfficherMessage = True
            dateDebut = tsPeriodeFacture.DateDebut
            dateFin = tsPeriodeFacture.DateFin
        End If

        ' The label depends on the span. A span from day 1 to the last day of the same month and
        ' year gives "Cantine de " or "Cantine d'" plus the month name and year, with the month
        ' name in the current culture. Equal dates give " le " plus a single date, and any other
        ' span gives " du … au ….".
        Dim sMessage As String = "Cantine"
        If dateDebut.Month = dateFin.Month AndAlso _
            dateDebut.Year = dateFin.Year AndAlso _
            dateDebut.Day = 1 AndAlso _
            dateFin.Day = System.DateTime.DaysInMonth(dateFin.Year, dateFin.Month) Then
            ' Mois complet, on sait le traiter 
            Select Case dateDebut.Month
                Case 4, 8, 10  ' avril, août, octobre  =  2ieme groupe de lettre ( Les autres ont	une femme pour habitant )
                    sMessage = sMessage & " d'"
                Case Else
                    sMessage = sMessage & " de "
            End Select

            sMessage = sMessage & dateDebut.ToString("MMMM") & " " & dateDebut.ToString("yyyy")
        ElseIf dateDebut = dateFin Then
            sMessage = sMessage & " le " & DateTime.DateTime.ToShortDateString(dateDebut, True)
        Else
            sMessage = sMessage & " du " & dateDebut.ToShortDateString & " au " & dateFin.ToShortDateString
        End If
        ' The formatted label is shown in the dialog, and whatever f.Message holds after
        ' confirmation becomes the default debt label.
        f.Message = Conversion.Convert.Format_ROLMRE(sMessage)

        If f.ShowDialog() = DialogResult.OK Then

            ' The tables are cleared before filling, so the disk object starts with no
            ' Recapitulatif, Passage or Hote rows.
            Dim oDiskRolmre As New DiskROLMRE(f.TypeDisk)
            oDiskRolmre.DataHote.Tables("Recapitulatif").Rows.Clear()

            oDiskRolmre.DataHote.Tables("Passage").Rows.Clear()
            oDiskRolmre.DataHote.Tables("Hote").Rows.Clear()

            ' Construction du DataSet contenant  les Dettes
            If Not PreparationDataHoteROLMRE(AnneeCivileExercice, dsEdition, oDiskRolmre, f.Message, f.NumPremiereDette, bDuplicata) Then Return False

            ' Créer la fichier uniquement s'il y a des "Hote"
            If Not oDiskRolmre.DataHote Is Nothing AndAlso oDiskRolmre.DataHote.Tables("Hote").Rows.Count > 0 Then
                ' Dialog values are copied to the disk object only once Hote rows exist; with no
                ' rows the function falls through to return False.
                oDiskRolmre.Etab_Id = Etab_Id
                oDiskRolmre.DateCompens = f.DateCompensation
                oDiskRolmre.FormatDisk = f.FormatDisk
                oDiskRolmre.CodeCollectivite = f.CodeCollectivite
                oDiskRolmre.NatureRole = f.NatureRole
                oDiskRolmre.CodeRecette = f.CodeRecette
                oDiskRolmre.Imputation = f.Imputation
                oDiskRolmre.NumTitre = f.NumTitre
                oDiskRolmre.NumRole = f.NumRole
                oDiskRolmre.CodePeriode = f.CodePeriode
                oDiskRolmre.NumPremiereDette = f.NumPremiereDette
                oDiskRolmre.Message = f.Message

                ' If generation fails, nothing is printed, written back or saved.
                If oDiskRolmre.GenererDiskROLMRE() Then
                    If Not bDuplicata Then
                        Dim oDataRow2014 As DataRow
                        ' Each debt gets the code "NumTitre / Num_Dette". For example, title 12
                        ' and debt 305 give "12 / 305".
                        For Each oDataRow2014 In oDiskRolmre.DataHote.Tables("Hote").Rows
                            oDataRow2014("Facture_CodeRolmre") = oDiskRolmre.NumTitre & " / " & oDataRow2014("Num_Dette")
                        Next

                        Dim oDataRow As DataRow
                        Dim aDataRow() As DataRow
                        For Each oDataRow In dsEdition.Tables("Hote").Rows
                            ' Edition rows are matched back to their debt by invoice number, and
                            ' only the first match is used. The preparation creates at most one
                            ' Hote row per contiguous invoice block.
                            aDataRow = oDiskRolmre.DataHote.Tables("Hote").Select("Facture_Num_Fact = " & oDataRow("Num_Facture"))
                            If aDataRow.Length > 0 Then oDataRow("Facture_CodeRolmre") = aDataRow(0)("Facture_CodeRolmre")
                        Next
                    End If

                    Dim sTitre As String = ""
                    ' The printed heading follows the same span rules as the debt label, with "
                    ' pendant le mois" added before full-month names.
                    sTitre = "Titre N°" & oDiskRolmre.NumTitre & " - Rôle N°" & oDiskRolmre.NumRole & " : Liste de factures émises" & vbNewLine
                    If dateDebut.Month = dateFin.Month AndAlso _
                           dateDebut.Year = dateFin.Year AndAlso _
                           dateDebut.Day = 1 AndAlso _
                           dateFin.Day = System.DateTime.DaysInMonth(dateFin.Year, dateFin.Month) Then
                        ' Mois complet, on sait le traiter
                        sTitre &= " pendant le mois"
                        Select Case dateDebut.Month
                            Case 4, 8, 10  ' avril, août, octobre  =  2ieme groupe de lettre ( Les autres ont	une femme pour habitant )
                                sTitre &= " d'"
                            Case Else
                                sTitre &= " de "
                        End Select

                        sTitre &= dateDebut.ToString("MMMM") & " " & dateDebut.ToString("yyyy")
                    ElseIf dateDebut = dateFin Then
                        sTitre &= " le " & DateTime.DateTime.ToShortDateString(dateDebut, True)
                    Else
                        sTitre &= " du " & dateDebut.ToShortDateString & " au " & dateFin.ToShortDateString
                    End If

                    oDiskRolmre.EditionDiskROLMRE(sTitre)

                    If Not bDuplicata Then
                        'Edition du fichier réussi, sauvegarde les nouveaux numéros dans le fichier de config
                        Dim NumRole As Integer = Math.Max(1, oDiskRolmre.NumRole + 1)
                        Dim NumPremiereDette As Integer = 1
                        Dim oDataRow As DataRow
                        For Each oDataRow In oDiskRolmre.DataHote.Tables("Hote").Rows
                            If IsNumeric(oDataRow("Num_Dette")) Then
                                ' The next first debt is the highest numeric Num_Dette plus one,
                                ' and it stays 1 if none is numeric. For example, debts 40 to 42
                                ' give 43.
                                NumPremiereDette = Math.Max(NumPremiereDette, oDataRow("Num_Dette") + 1)
                            End If
                        Next

                        ConfigTS.Value("sRolmreNumRole") = NumRole
                        ConfigTS.Value("sRolmreNumPremiereDette") = NumPremiereDette
                        ' Save persists the two counters, so the next non-duplicate run starts
                        ' from them.
                        ConfigTS.Save()
                    End If

                    Return True
                End If
            End If
        End If

        ' Reached when the dialog is cancelled, preparation produces no Hote rows, or generation
        ' fails.
        Return False
    End Function

    ''' <summary>
    ''' Fills the disk object's Hote table with one debt per invoice, enriched with each client's
    ''' principal bank details, then builds the passages and the recap. Returns False on an empty
    ''' edition, a query failure, a client without exactly one detail row, or a passage failure.
    ''' </summary>
    Private Function PreparationDataHoteROLMRE(ByVal AnneeCivileExercice As Integer, ByVal dsEdition As DataSet, _
                                         ByVal diskROLMRE As DiskROLMRE, ByVal MessageParDefaut As String, _
                                         ByVal iNumPremiereDette As Integer, ByVal bDuplicata As Boolean) As Boolean
        Dim pct As Decimal
        Dim drEdition As DataRow
        Dim drEnfant() As DataRow

        Dim dsEnfant As DataSet
        Dim NumeroHote As Integer
        Dim NumeroFacture As Integer
        Dim iNumDette As Integer
        Dim drHote As DataRow
        Dim ListeHote As String

        ' Récupération de la liste des Clients
        NumeroHote = -1
        ' Only consecutive repeats are skipped, so ids 5,5,8,5 give "5,8,5". The repeat is
        ' harmless inside the IN clause.
        ListeHote = ""
        For Each drEdition In dsEdition.Tables("Hote").Rows
            If NumeroHote <> drEdition("Hote_Id") Then
                If ListeHote.Length > 0 Then ListeHote &= ","
                ListeHote &= drEdition("Hote_Id")
                NumeroHote = CInt(drEdition("Hote_Id"))
            End If
        Next
        ' An empty edition yields False, so the caller produces no file.
        If ListeHote.Length = 0 Then Return False

        ' Sélection des RIBs "principaux" de chaque client - Deuxième requete pour ne pas multiplier les lignes
        Dim sSQL As String = " SELECT TSF_Hote.Hote_Id, HoteRib_AutorisePrelev, HoteRib_Rib, HoteRib_Iban, HoteRib_Bic, HoteRib_Titulaire "
        sSQL &= " FROM TSF_Hote "
        ' The LEFT JOIN keeps clients with no principal RIB, and their RIB columns come back null.
        sSQL &= "   LEFT JOIN TSC_HoteRib ON (TSC_HoteRib.Hote_Id = TSF_Hote.Hote_Id AND TSC_HoteRib.HoteRib_Rib_Principal)"
        sSQL &= " WHERE TSF_Hote.Hote_Id IN (" & ListeHote & ") "
        dsEnfant = New DataSet
        If Not BDD.ExecuteSelect(sSQL, "DetailHote", dsEnfant) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return False
        End If

        ' Traitement des dettes
        NumeroFacture = -1
        drHote = Nothing
        ' The main form's progress bar is shown here and hidden again on every exit path below.
        fMain.ProgressBar.Position = 0
        fMain.ProgressBar.Visible = True
        pct = 0
        ' Debt numbers run consecutively from the first number chosen in the dialog.
        iNumDette = iNumPremiereDette
        For Each drEdition In dsEdition.Tables("Hote").Rows
            ' A debt starts when the invoice number changes and the amount to pay is not null. A
            ' null-amount row leaves NumeroFacture unchanged, so a later row of the same invoice
            ' can still create the debt.
            If NumeroFacture <> drEdition("Num_Facture") AndAlso Not IsDBNull(drEdition("Mnt_A_Regler")) Then
                ' Créer la ligne Hote dans la cadre de la première "dette" pour la facture en cours
                drHote = diskROLMRE.DataHote.Tables("Hote").NewRow
                drHote("Hote_Id") = drEdition("Hote_Id")
                drHote("Hote_Elenom") = drEdition("Hote_Elenom")
                drHote("Hote_Elepre") = drEdition("Hote_Elepre")

                drEnfant = dsEnfant.Tables("DetailHote").Select("Hote_Id = " & drEdition("Hote_Id"))

                ' Each client must have exactly one detail row. Any other count, such as two
                ' principal RIBs, aborts the whole preparation.
                If drEnfant Is Nothing OrElse drEnfant.Length <> 1 Then
                    fMain.ProgressBar.Visible = False
                    Return False
                End If

                drHote("HoteInfos_Erenom") = drEdition("HoteInfos_Erenom")
                drHote("HoteInfos_Erepre") = drEdition("HoteInfos_Erepre")
                drHote("HoteInfos_Ereadr1") = drEdition("HoteInfos_Ereadr1")
                drHote("HoteInfos_Ereadr2") = drEdition("HoteInfos_Ereadr2")
                drHote("HoteInfos_Erecld") = drEdition("HoteInfos_Erecld")
                drHote("HoteInfos_Erelcom") = drEdition("HoteInfos_Erelcom")

                ' A null authorization counts as False, and the bank fields are blanked unless
                ' direct debit is authorized.
                drHote("HoteRib_AutorisePrelev") = IIf(IsDBNull(drEnfant(0)("HoteRib_AutorisePrelev")), False, drEnfant(0)("HoteRib_AutorisePrelev"))
                drHote("HoteRib_Rib") = IIf(drHote("HoteRib_AutorisePrelev"), drEnfant(0)("HoteRib_Rib"), "")
                drHote("HoteRib_Iban") = IIf(drHote("HoteRib_AutorisePrelev"), drEnfant(0)("HoteRib_Iban"), "")
                drHote("HoteRib_Bic") = IIf(drHote("HoteRib_AutorisePrelev"), drEnfant(0)("HoteRib_Bic"), "")
                drHote("HoteRib_Titulaire") = IIf(drHote("HoteRib_AutorisePrelev"), drEnfant(0)("HoteRib_Titulaire"), "")

                drHote("Num_Dette") = iNumDette
                iNumDette += 1

                ' Libellé des dettes
                If bDuplicata Then
                    ' Duplicates build their labels from the row's stored period title, with fixed
                    ' text replacements, instead of from the dialog message.
                    drHote("Libelle_Dette") = drEdition("sTitrePeriode").ToString.Replace("Repas pris au Self", "Cantine").Replace(" pendant le mois", "")
                    drHote("Periode_Lib") = drEdition("sTitrePeriode").ToString.Replace("Repas pris au Self", "").Replace(" pendant le mois", "")
                Else
                    drHote("Libelle_Dette") = MessageParDefaut
                    drHote("Periode_Lib") = MessageParDefaut.Replace("Repas pris au Self", "").Replace(" pendant le mois", "")
                End If

                drHote("Annee_Exercice") = AnneeCivileExercice
                drHote("Mnt_Dette") = drEdition("Mnt_A_Regler")
                drHote("Facture_Num_Fact") = drEdition("Num_Facture")
                diskROLMRE.DataHote.Tables("Hote").Rows.Add(drHote)

                NumeroFacture = drEdition("Num_Facture")
            End If
            ' The progress bar advances per edition row, not per debt; 200 rows add 0.5% each.
            pct += 100 / dsEdition.Tables("Hote").Rows.Count
            fMain.ProgressBar.Position = pct
            fMain.ProgressBar.LabelMessage = pct.ToString("0.0") & "%"
        Next

        ' Récupération des passages par facture
        If Not PreparerPassageROLMRE(dsEdition, diskROLMRE) Then
            fMain.ProgressBar.Visible = False
            Return False
        End If

        diskROLMRE.AjouterTableRecapitulatif()

        fMain.ProgressBar.Visible = False
        Return True
    End Function

    ''' <summary>
    ''' Aggregates billable edition rows into Passage rows, one per invoice, usage code and unit
    ''' price, then converts the accumulated amounts. Any exception makes it return False.
    ''' </summary>
    Private Function PreparerPassageROLMRE(ByVal dsEdition As DataSet, ByVal diskROLMRE As DiskROLMRE) As Boolean
        Dim drEdition As DataRow
        Dim drHote As DataRow
        Dim drPassage As DataRow
        Dim bTrouvePassage As Boolean
        Dim bCreationOK As Boolean

        Try
            bTrouvePassage = False
            For Each drEdition In dsEdition.Tables("Hote").Rows
                bTrouvePassage = False
                ' Rows not flagged A_Facturer add no passage.
                If CBool(drEdition("A_Facturer")) Then
                    ' Modifié parce que la combinaison Hote/Passage ne garantie pas l'unicité (facturation avec 2 dates pour la même période)
                    ' Il faut utiliser Hote/Facture ... 
                    ' A priori Hotpas_Lib est de la forme "001 Libelle", il y a donc une incohérence entre le cumul ici et la facturation en elle-même
                    ' Mais pour des raisons de compatibilité avec le programme tiers SelfSoft, je suis obligé de passer par le numéro d'usage à la place de 10 + journal_usage

                    For Each drPassage In diskROLMRE.DataHote.Tables("Passage").Rows
                        ' Existing passages are searched linearly for the same invoice before a
                        ' new one is created.
                        If drPassage("Facture_Num_Fact") = CInt(drEdition("Num_Facture")) Then
                            ' The usage code is read back from the first three characters of
                            ' Usage_Lib, as written below. For example, Journal_Usage 3 is stored
                            ' as "013 " plus its label and matches only with the same unit price.
                            If CInt(drPassage("Usage_Lib").ToString.Substring(0, 3)) = 10 + drEdition("Journal_Usage") AndAlso drPassage("Tarif_Mnt_Num") = drEdition("Prix_Unitaire") Then
                                bTrouvePassage = True
                                ' A matching passage accumulates the count and amount, and Exit
                                ' For stops at the first match.
                                drPassage("NbPassages") += drEdition("NbPassages")
                                drPassage("Mnt_Num") += drEdition("Prix_Montant")

                                Exit For
                            End If
                        End If
                    Next
                    If Not bTrouvePassage Then
                        drHote = diskROLMRE.DataHote.Tables("Passage").NewRow
                        drHote("Facture_Num_Fact") = drEdition("Num_Facture")
                        drHote("Hote_Id") = drEdition("Hote_Id")
                        drHote("Usage_Lib") = Format(10 + drEdition("Journal_Usage"), "000") & " " & drEdition("Journal_Usage_Lib")
                        drHote("NbPassages") = drEdition("NbPassages")
                        drHote("Tarif_Mnt_Num") = drEdition("Prix_Unitaire")
                        drHote("Mnt_Num") = drEdition("Prix_Montant")
                        diskROLMRE.DataHote.Tables("Passage").Rows.Add(drHote)
                    End If
                End If
            Next

            ' conversion des montants
            For Each drPassage In diskROLMRE.DataHote.Tables("Passage").Rows
                ' The conversion runs once, after all sums are complete, from the accumulated _Num
                ' columns.
                drPassage("Tarif_Mnt") = Conversion.Convert.AmountToDecimal(drPassage("Tarif_Mnt_Num"))
                drPassage("Mnt") = Conversion.Convert.AmountToDecimal(drPassage("Mnt_Num"))
            Next

            bCreationOK = True
        Catch ex As Exception
            bCreationOK = False
        End Try

        Return bCreationOK
    End Function

#End Region

    ''' <summary>
    ''' Hides the form while it selects the AppelReglement tab, reloads and resets the tabs, then
    ''' shows the form again with focus.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()
        Me.Visible = False
        tabFacture.Tabs("AppelReglement").Tag = True
        tabFacture.Tabs("AppelReglement").Selected = True
        ChargeTabFacture()
        ResetTab()
        Me.Visible = True
        Me.Focus()
    End Sub

End Class
