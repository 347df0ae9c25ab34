' Turns a semicolon-separated, Windows-1252 student export into a list of HoteImportTranche
' records, then writes that list back out as a normalised CSV file plus two XML column-mapping
' files. ConvertirFichierEssonne reads and checks the file: every kept row must name one
' establishment and the current school year. It also normalises blanks, the family quotient and
' the regime before building the records. GenererFichiers must then be given that list; it
' serialises each record through FormerChampCSV, which turns the sentinels -1 and Date.MinValue
' into empty cells. The Selection values in both mapping files must match the header labels of the
' CSV written in the same call.
Option Explicit On

Imports System.IO
Imports VELRELIA.Conversion
Imports VELRELIA.Protocole.[Global]

''' <summary>
''' Holds one student row. Its fields are private and are read only by the shared methods of this
''' class, so records are built in ConvertirFichierEssonne and consumed in GenererFichiers.
''' </summary>
Friend Class HoteImportTranche
    ''' <summary>
    ''' The fields are written in GenererFichiers in the order they are declared here, which is also
    ''' the column order of the output CSV header.
    ''' </summary>
    Private rne As String
    Private annee As Integer
    Private nom As String
    Private prenom As String
    Private dateNaissance As Date
    Private ine As String
    Private elenoet As Integer
    Private typeJustificatif As String
    ''' <summary>
    ''' A value of -1 means the source quotient cell was empty. FormerChampCSV writes -1 as an empty
    ''' cell.
    ''' </summary>
    Private QF As Integer
    ''' <summary>
    ''' ConvertirFichierEssonne always passes an empty string here, so the Tranche column of the
    ''' output is always empty.
    ''' </summary>
    Private tranche As String
    ''' <summary>
    ''' These defaults are always overwritten by the constructor, which assigns every field from its
    ''' arguments.
    ''' </summary>
    Private regime As String = ""
    Private division As String = ""
    Private mail As String = ""
    Private resp1Nom As String = ""
    Private resp1Prenom As String = ""
    Private resp1Adresse1 As String = ""
    Private resp1Adresse2 As String = ""
    Private resp1CodePostal As String = ""
    Private resp1Ville As String = ""
    Private resp1TelBureau As String = ""
    Private resp1TelMaison As String = ""
    Private resp1TelMobile As String = ""
    Private resp1Mail As String = ""
    Private resp2Nom As String = ""
    Private resp2Prenom As String = ""
    Private resp2Adresse1 As String = ""
    Private resp2Adresse2 As String = ""
    Private resp2CodePostal As String = ""
    Private resp2Ville As String = ""
    Private resp2TelBureau As String = ""
    Private resp2TelMaison As String = ""
    Private resp2TelMobile As String = ""
    Private resp2Mail As String = ""
    Private ribIBAN As String = ""
    Private ribBIC As String = ""
    Private ribTitulaire As String = ""
    Private ribEtabPayeur As String = ""

    ''' <summary>
    ''' Copies each argument into the field of the same name, with no checks or conversions. Callers
    ''' must pass the values already normalised.
    ''' </summary>
    Friend Sub New(ByVal rne As String,
                   ByVal annee As Integer,
                   ByVal nom As String,
                   ByVal prenom As String,
                   ByVal dateNaissance As Date,
                   ByVal ine As String,
                   ByVal elenoet As Integer,
                   ByVal typeJustificatif As String,
                   ByVal QF As Integer,
                   ByVal tranche As String,
                   ByVal regime As String,
                   ByVal division As String,
                   ByVal mail As String,
                   ByVal resp1Nom As String,
                   ByVal resp1Prenom As String,
                   ByVal resp1Adresse1 As String,
                   ByVal resp1Adresse2 As String,
                   ByVal resp1CodePostal As String,
                   ByVal resp1Ville As String,
                   ByVal resp1TelBureau As String,
                   ByVal resp1TelMaison As String,
                   ByVal resp1TelMobile As String,
                   ByVal resp1Mail As String,
                   ByVal resp2Nom As String,
                   ByVal resp2Prenom As String,
                   ByVal resp2Adresse1 As String,
                   ByVal resp2Adresse2 As String,
                   ByVal resp2CodePostal As String,
                   ByVal resp2Ville As String,
                   ByVal resp2TelBureau As String,
                   ByVal resp2TelMaison As String,
                   ByVal resp2TelMobile As String,
                   ByVal resp2Mail As String,
                   ByVal ribIBAN As String,
                   ByVal ribBIC As String,
                   ByVal ribTitulaire As String,
                   ByVal ribEtabPayeur As String)
        Me.rne = rne
        Me.annee = annee
        Me.nom = nom
        Me.prenom = prenom
        Me.dateNaissance = dateNaissance
        Me.ine = ine
        Me.elenoet = elenoet
        Me.typeJustificatif = typeJustificatif
        Me.QF = QF
        Me.tranche = tranche
        Me.regime = regime
        Me.division = division
        Me.mail = mail
        Me.resp1Nom = resp1Nom
        Me.resp1Prenom = resp1Prenom
        Me.resp1Adresse1 = resp1Adresse1
        Me.resp1Adresse2 = resp1Adresse2
        Me.resp1CodePostal = resp1CodePostal
        Me.resp1Ville = resp1Ville
        Me.resp1TelBureau = resp1TelBureau
        Me.resp1TelMaison = resp1TelMaison
        Me.resp1TelMobile = resp1TelMobile
        Me.resp1Mail = resp1Mail
        Me.resp2Nom = resp2Nom
        Me.resp2Prenom = resp2Prenom
        Me.resp2Adresse1 = resp2Adresse1
        Me.resp2Adresse2 = resp2Adresse2
        Me.resp2CodePostal = resp2CodePostal
        Me.resp2Ville = resp2Ville
        Me.resp2TelBureau = resp2TelBureau
        Me.resp2TelMaison = resp2TelMaison
        Me.resp2TelMobile = resp2TelMobile
        Me.resp2Mail = resp2Mail
        Me.ribIBAN = ribIBAN
        Me.ribBIC = ribBIC
        Me.ribTitulaire = ribTitulaire
        Me.ribEtabPayeur = ribEtabPayeur
    End Sub

    ''' <summary>
    ''' Returns one record per data row whose Année cell is not empty. sRNE comes back holding the
    ''' establishment code of the last kept row, or "VIDE" if no row was kept. sError is filled by
    ''' the CSV reader, and any non-empty value aborts the conversion with an exception.
    ''' </summary>
    Public Shared Function ConvertirFichierEssonne(ByVal sFichierEssonne As String, ByRef sError As String, ByRef sRNE As String) As List(Of HoteImportTranche)
        Dim listHoteImportTranche As New List(Of HoteImportTranche)
        Dim dt As DataTable
        Dim rnes As New List(Of String)
        Dim iAnnee As Integer = 0
        ' Source Qualité value that gets replaced by the label found in the database; it is also
        ' the fallback label when that lookup does not yield exactly one row.
        Dim demiPensionnaire As String = "demi-pensionnaire"
        Dim qualiteExterne As String = demiPensionnaire
        Dim dstmp As DataSet
        Dim sSql As String

        ' The arguments give a ";" separator and Windows-1252 decoding; the row loop below reads
        ' the column headers by name, so the file must have a header line.
        dt = Convert.FromCsvToDataTable(sFichierEssonne, sError, "", ";", "", System.Text.Encoding.GetEncoding("Windows-1252"), True)

        ' A missing table and a reader error are treated alike: the reader's message becomes the
        ' exception text.
        If dt Is Nothing OrElse sError.Length > 0 Then
            Throw New Exception(sError)
        End If

        ' "VIDE" marks that no establishment has been seen yet, so the first kept row sets sRNE
        ' without being compared.
        sRNE = "VIDE"

        ' Works out the start year of the current school year. Example: with MoisDebutAnneeSco =
        ' 9, a run in March 2024 gives 2023 and a run in October 2024 gives 2024.
        If Now.Month >= ListParametre("MoisDebutAnneeSco").Parametre_Valeur Then
            iAnnee = Now.Year
        Else
            iAnnee = Now.Year - 1
        End If

        ' Any failure in this lookup, including a failed query, is caught by the empty Catch, and
        ' qualiteExterne then keeps its "demi-pensionnaire" default.
        Try
            dstmp = New DataSet
            sSql = "  SELECT Regime_Lib"
            sSql &= " FROM COL_IdfRegimeEleveRegime"
            sSql &= "   INNER JOIN COL_IdfConfig ON (COL_IdfConfig.Etab_Id = COL_IdfRegimeEleveRegime.Etab_Id AND COL_IdfConfig.AnneeSco_Id = COL_IdfRegimeEleveRegime.AnneeSco_Id)"
            sSql &= "   INNER JOIN TSF_Regime USING (Regime_Id)"
            sSql &= " WHERE IdfConfig_Modele = " & CollectiviteValraZo.MODELE.VELRELIA.ToString("d")
            sSql &= "    AND COL_IdfConfig.AnneeSco_Id = " & GetAnneeScoId(New Date(iAnnee, CInt(ListParametre("MoisDebutAnneeSco").Parametre_Valeur), 1))
            ' Keeps only regimes whose code starts with FORFAIT, compared case-insensitively by
            ' ILIKE, for the VELRELIA model and the school year computed above.
            sSql &= "   AND Code ILIKE 'FORFAIT%' "
            If Not BDD.ExecuteSelect(sSql, "QualiteCollectivite", dstmp) Then
                Throw New Exception(BDD.ErrorMessage)
            End If
            ' The label is used only when exactly one regime matches; zero matches or several
            ' matches leave the default.
            If dstmp.Tables("QualiteCollectivite").Rows.Count = 1 Then
                qualiteExterne = CStr(dstmp.Tables("QualiteCollectivite").Rows(0)("Regime_Lib"))
            End If
        Catch ex As Exception

        End Try

        For Each dr As DataRow In dt.Rows
            ' sRNE is only set from rows that are kept, so rows with an empty Année are never
            ' compared. The test runs before the "none" clean-up, so a cell reading "none" counts
            ' as a different establishment code.
            If Not sRNE.Equals("VIDE") AndAlso Not sRNE.Equals(dr("RNE")) Then
                Throw New Exception("Le fichier source ne doit concerner qu'un seul établissement.")
            End If
            For Each colonne As DataColumn In dt.Columns
                ' Any cell whose text is "none", in any letter case, is blanked. Later
                ' empty-string checks then treat it like a missing value.
                If dr(colonne).ToString().ToLower() = "none" Then
                    dr(colonne) = ""
                End If
            Next colonne
            ' Rows with an empty Année, including one that read "none", are skipped entirely and
            ' add no record.
            If dr("Année").ToString().Length <> 0 Then
                ' The error message shows the school year as a span, for example "2023/2024" when
                ' iAnnee is 2023.
                If dr("Année") <> iAnnee Then
                    Throw New Exception("Le fichier source doit concerner l'année scolaire en cours (" & iAnnee & "/" & iAnnee + 1 & ").")
                End If
                sRNE = dr("RNE")
                Dim iQuotient As Integer = 0
                ' An empty quotient becomes the -1 sentinel, a zero becomes 1 and any other value
                ' is converted as is. Example: "0" gives 1, which then also triggers the CAF_ARS
                ' default below.
                If dr("Quotient Familial").ToString().Length = 0 Then
                    iQuotient = -1
                ElseIf dr("Quotient Familial") = 0 Then
                    iQuotient = 1
                Else
                    iQuotient = CInt(dr("Quotient Familial"))
                End If
                ' Elenoet is always -1 and tranche and the second guardian's work phone are always
                ' empty. An empty birth date goes through CDate(Nothing), which gives
                ' Date.MinValue, so it is written as an empty cell. An empty Qualité becomes
                ' "Externe", and "demi-pensionnaire" becomes the label found in the database.
                Dim importTranche As New HoteImportTranche(CStr(dr("RNE")),
                                                           CInt(dr("Année")),
                                                           CStr(dr("Nom")),
                                                           CStr(dr("Prénom")),
                                                           CDate(IIf(dr("Date de naissance").ToString().Length = 0, Nothing, dr("Date de naissance"))),
                                                           CStr(dr("INE")),
                                                           -1,
                                                           CStr(dr("Type de justificatif")),
                                                           iQuotient,
                                                           "",
                                                           CStr(IIf(dr("Qualité").ToString().Length = 0,
                                                                    "Externe",
                                                                    IIf(dr("Qualité") = demiPensionnaire, qualiteExterne, dr("Qualité")))),
                                                           CStr(dr("Division")),
                                                           CStr(dr("Email élève")),
                                                           CStr(dr("Nom Resp légal1")),
                                                           CStr(dr("Prénom Resp légal1")),
                                                           CStr(dr("Ligne 1 Adresse légal1")),
                                                           CStr(dr("Ligne 2 Adresse légal1")),
                                                           CStr(dr("Code Postal Resp Légal1")),
                                                           CStr(dr("Commune Resp légal1")),
                                                           CStr(dr("Tel Travail Resp légal1")),
                                                           CStr(dr("Tel maison Resp légal1")),
                                                           CStr(dr("Tel Mobile Resp légal1")),
                                                           CStr(dr("Email Resp légal1")),
                                                           CStr(dr("Nom Resp légal2")),
                                                           CStr(dr("Prénom Resp légal2")),
                                                           CStr(dr("Ligne 1 Adresse légal2")),
                                                           CStr(dr("Ligne 2 Adresse légal2")),
                                                           CStr(dr("Code Postal Resp Légal2")),
                                                           CStr(dr("Commune Resp légal2")),
                                                           "",
                                                           CStr(dr("Tel maison Resp légal2")),
                                                           CStr(dr("Tel Mobile Resp légal2")),
                                                           CStr(dr("Email Resp légal2")),
                                                           CStr(dr("IBAN")),
                                                           CStr(dr("BIC")),
                                                           CStr(dr("Titulaire")),
                                                           CStr(dr("Compte_RIB")))
                ' A positive quotient without a justification type gets "CAF_ARS". Example:
                ' quotient "850" with an empty type gives QF 850 and type CAF_ARS, while an empty
                ' quotient (-1) keeps the empty type.
                If importTranche.QF > 0 AndAlso importTranche.typeJustificatif.Length = 0 Then
                    importTranche.typeJustificatif = "CAF_ARS"
                End If
                listHoteImportTranche.Add(importTranche)
            End If
        Next dr
        Return listHoteImportTranche
    End Function

    ''' <summary>
    ''' Writes the CSV to sFichierSortie and the two mapping XML files to the other paths. It
    ''' returns True once all three are written; any I/O exception propagates to the caller.
    ''' </summary>
    Public Shared Function GenererFichiers(ByVal listHoteImportTranche As List(Of HoteImportTranche), ByVal modele As CollectiviteValraZo.MODELE, ByVal sFichierSortie As String, ByVal sFichierMappageNouveauxSortie As String, ByVal sFichierMappageTranchesSortie As String) As Boolean
        Dim sL As String = ""
        For Each importTranche As HoteImportTranche In listHoteImportTranche
            ' The header is added only while the buffer is still empty, that is before the first
            ' record. An empty list therefore produces an empty CSV file with no header.
            If sL.Length = 0 Then
                sL = "RNE"
                sL &= ";Année"
                sL &= ";Nom"
                sL &= ";Prénom"
                sL &= ";Naissance"
                sL &= ";INE"
                sL &= ";Elenoet"
                sL &= ";Type de Justificatif"
                sL &= ";QF"
                sL &= ";Tranche"
                sL &= ";Qualite"
                sL &= ";Division"
                sL &= ";Mail"
                sL &= ";Resp1 Nom"
                sL &= ";Resp1 Prénom"
                sL &= ";Resp1 Adresse1"
                sL &= ";Resp1 Adresse2"
                sL &= ";Resp1 CP"
                sL &= ";Resp1 Ville"
                sL &= ";Resp1 Tel Bureau"
                sL &= ";Resp1 Tel Maison"
                sL &= ";Resp1 Tel Mobile"
                sL &= ";Resp1 Mail"
                sL &= ";Resp2 Nom"
                sL &= ";Resp2 Prénom"
                sL &= ";Resp2 Adresse1"
                sL &= ";Resp2 Adresse2"
                sL &= ";Resp2 CP"
                sL &= ";Resp2 Ville"
                sL &= ";Resp2 Tel Bureau"
                sL &= ";Resp2 Tel Maison"
                sL &= ";Resp2 Tel Mobile"
                sL &= ";Resp2 Mail"
                sL &= ";IBAN"
                sL &= ";BIC"
                sL &= ";Titulaire compte"
                sL &= ";Etab payeur"
                sL &= vbCrLf
            End If

            ' RNE is written raw without FormerChampCSV, so it is never quoted. Every other column
            ' goes through FormerChampCSV.
            sL &= importTranche.rne
            sL &= ";" & FormerChampCSV(importTranche.annee)
            sL &= ";" & FormerChampCSV(importTranche.nom)
            sL &= ";" & FormerChampCSV(importTranche.prenom)
            sL &= ";" & FormerChampCSV(importTranche.dateNaissance)
            sL &= ";" & FormerChampCSV(importTranche.ine)
            sL &= ";" & FormerChampCSV(importTranche.elenoet)
            sL &= ";" & FormerChampCSV(importTranche.typeJustificatif)
            sL &= ";" & FormerChampCSV(importTranche.QF)
            sL &= ";" & FormerChampCSV(importTranche.tranche)
            sL &= ";" & FormerChampCSV(importTranche.regime)
            sL &= ";" & FormerChampCSV(importTranche.division)
            sL &= ";" & FormerChampCSV(importTranche.mail)
            sL &= ";" & FormerChampCSV(importTranche.resp1Nom)
            sL &= ";" & FormerChampCSV(importTranche.resp1Prenom)
            sL &= ";" & FormerChampCSV(importTranche.resp1Adresse1)
            sL &= ";" & FormerChampCSV(importTranche.resp1Adresse2)
            sL &= ";" & FormerChampCSV(importTranche.resp1CodePostal)
            sL &= ";" & FormerChampCSV(importTranche.resp1Ville)
            sL &= ";" & FormerChampCSV(importTranche.resp1TelBureau)
            sL &= ";" & FormerChampCSV(importTranche.resp1TelMaison)
            sL &= ";" & FormerChampCSV(importTranche.resp1TelMobile)
            sL &= ";" & FormerChampCSV(importTranche.resp1Mail)
            sL &= ";" & FormerChampCSV(importTranche.resp2Nom)
            sL &= ";" & FormerChampCSV(importTranche.resp2Prenom)
            sL &= ";" & FormerChampCSV(importTranche.resp2Adresse1)
            sL &= ";" & FormerChampCSV(importTranche.resp2Adresse2)
            sL &= ";" & FormerChampCSV(importTranche.resp2CodePostal)
            sL &= ";" & FormerChampCSV(importTranche.resp2Ville)
            sL &= ";" & FormerChampCSV(importTranche.resp2TelBureau)
            sL &= ";" & FormerChampCSV(importTranche.resp2TelMaison)
            sL &= ";" & FormerChampCSV(importTranche.resp2TelMobile)
            sL &= ";" & FormerChampCSV(importTranche.resp2Mail)
            sL &= ";" & FormerChampCSV(importTranche.ribIBAN)
            sL &= ";" & FormerChampCSV(importTranche.ribBIC)
            sL &= ";" & FormerChampCSV(importTranche.ribTitulaire)
            sL &= ";" & FormerChampCSV(importTranche.ribEtabPayeur)
            sL &= vbCrLf
        Next

        ' The whole file is built in memory and written in one call, replacing any existing file
        ' at that path.
        File.WriteAllText(sFichierSortie, sL)

        ' The DataSet name "DocumentElement" and the table name "Mapping" become the root and row
        ' element names in the written XML. Each row pairs a target field name (NameTS) with an
        ' output CSV column label (Selection).
        Dim dsMappageNouveaux As New DataSet("DocumentElement")
        dsMappageNouveaux.Tables.Add("Mapping")
        dsMappageNouveaux.Tables("Mapping").Columns.Add("NameTS")
        dsMappageNouveaux.Tables("Mapping").Columns.Add("Selection")
        ' Each Selection value must equal a header label written above exactly, including accents,
        ' or that column will not line up with its target field.
        AjouterMappage(dsMappageNouveaux, "Hote_Elenom", "Nom")
        AjouterMappage(dsMappageNouveaux, "Hote_Elepre", "Prénom")
        AjouterMappage(dsMappageNouveaux, "Hote_Naissance", "Naissance")
        AjouterMappage(dsMappageNouveaux, "HoteInfos_Ine", "INE")
        AjouterMappage(dsMappageNouveaux, "HoteInfos_Elenoet", "Elenoet")
        AjouterMappage(dsMappageNouveaux, "Regime_Lib", "Qualite")
        AjouterMappage(dsMappageNouveaux, "Division_Divcod", "Division")
        AjouterMappage(dsMappageNouveaux, "HoteInfos_Mail1", "Mail")
        AjouterMappage(dsMappageNouveaux, "HoteInfos_Erenom", "Resp1 Nom")
        AjouterMappage(dsMappageNouveaux, "HoteInfos_Erepre", "Resp1 Prénom")
        AjouterMappage(dsMappageNouveaux, "HoteInfos_EreAdr1", "Resp1 Adresse1")
        AjouterMappage(dsMappageNouveaux, "HoteInfos_EreAdr2", "Resp1 Adresse2")
        AjouterMappage(dsMappageNouveaux, "HoteInfos_Erecld", "Resp1 CP")
        AjouterMappage(dsMappageNouveaux, "HoteInfos_ErelCom", "Resp1 Ville")
        AjouterMappage(dsMappageNouveaux, "HoteInfos_Tel_Bur", "Resp1 Tel Bureau")
        AjouterMappage(dsMappageNouveaux, "HoteInfos_Tel_Dom", "Resp1 Tel Maison")
        AjouterMappage(dsMappageNouveaux, "HoteInfos_Gsm_Tuteur", "Resp1 Tel Mobile")
        AjouterMappage(dsMappageNouveaux, "HoteInfos_Mail2", "Resp1 Mail")
        AjouterMappage(dsMappageNouveaux, "HoteInfos_Erenom_Bis", "Resp2 Nom")
        AjouterMappage(dsMappageNouveaux, "HoteInfos_Erepre_Bis", "Resp2 Prénom")
        AjouterMappage(dsMappageNouveaux, "HoteInfos_EreAdr1_Bis", "Resp2 Adresse1")
        AjouterMappage(dsMappageNouveaux, "HoteInfos_EreAdr2_Bis", "Resp2 Adresse2")
        AjouterMappage(dsMappageNouveaux, "HoteInfos_Erecld_Bis", "Resp2 CP")
        AjouterMappage(dsMappageNouveaux, "HoteInfos_ErelCom_Bis", "Resp2 Ville")
        AjouterMappage(dsMappageNouveaux, "HoteInfos_Tel_Bur_Bis", "Resp2 Tel Bureau")
        AjouterMappage(dsMappageNouveaux, "HoteInfos_Tel_Dom_Bis", "Resp2 Tel Maison")
        AjouterMappage(dsMappageNouveaux, "HoteInfos_Gsm_Tuteur_Bis", "Resp2 Tel Mobile")
        AjouterMappage(dsMappageNouveaux, "HoteInfos_Mail2_Bis", "Resp2 Mail")
        AjouterMappage(dsMappageNouveaux, "HoteRib_Iban", "IBAN")
        AjouterMappage(dsMappageNouveaux, "HoteRib_Bic", "BIC")
        AjouterMappage(dsMappageNouveaux, "HoteRib_Titulaire", "Titulaire compte")
        AjouterMappage(dsMappageNouveaux, "HoteRib_Etab_Payeur", "Etab payeur")
        dsMappageNouveaux.WriteXml(sFichierMappageNouveauxSortie)

        ' This second mapping covers only identity fields plus justification type and QF; regime,
        ' contact and bank columns are left out.
        Dim dsMappageTranche As New DataSet("DocumentElement")
        dsMappageTranche.Tables.Add("Mapping")
        dsMappageTranche.Tables("Mapping").Columns.Add("NameTS")
        dsMappageTranche.Tables("Mapping").Columns.Add("Selection")
        AjouterMappage(dsMappageTranche, "Hote_Elenom", "Nom")
        AjouterMappage(dsMappageTranche, "Hote_Elepre", "Prénom")
        AjouterMappage(dsMappageTranche, "Hote_Naissance", "Naissance")
        AjouterMappage(dsMappageTranche, "HoteInfos_Ine", "INE")
        AjouterMappage(dsMappageTranche, "HoteInfos_Elenoet", "Elenoet")
        AjouterMappage(dsMappageTranche, "HoteInfosFoyer_TypeJustQf", "Type de Justificatif")
        AjouterMappage(dsMappageTranche, "HoteInfosFoyer_Revenu_Fiscal", "QF")
        dsMappageTranche.WriteXml(sFichierMappageTranchesSortie)

        Return True
    End Function

    ''' <summary>
    ''' Appends one NameTS/Selection row. The DataSet must already contain a "Mapping" table with
    ''' both columns, as the two blocks in GenererFichiers set up.
    ''' </summary>
    Private Shared Sub AjouterMappage(ByVal dsMappage As DataSet, ByVal sNameTS As String, ByVal sSelection As String)
        Dim rowMapping As DataRow

        rowMapping = dsMappage.Tables("Mapping").NewRow()
        rowMapping("NameTS") = sNameTS
        rowMapping("Selection") = sSelection
        dsMappage.Tables("Mapping").Rows.Add(rowMapping)
    End Sub

    ''' <summary>
    ''' Formats one value as CSV cell text according to its runtime type. Any type not tested here,
    ''' such as Decimal or Long, gives an empty string.
    ''' </summary>
    Private Shared Function FormerChampCSV(ByVal [value] As Object) As String
        Dim sL As String = ""
        ' Nothing and DBNull both give an empty cell.
        If [value] Is Nothing OrElse IsDBNull([value]) Then
            sL = ""
        ElseIf [value].GetType() Is GetType(Integer) Then
            ' -1 is the sentinel for a missing integer, used for both QF and Elenoet, and it is
            ' written as an empty cell; any other integer is written in full.
            If CInt([value]) <> -1 Then
                sL = CStr(CInt([value]))
            End If
        ElseIf [value].GetType() Is GetType(String) Then
            ' Only strings containing the ";" separator are wrapped in double quotes. Example:
            ' "Bat A; Esc 2" is written as "\"Bat A; Esc 2\"", while strings without ";" are
            ' written unchanged.
            sL = CStr(IIf([value].Contains(";"), """" & [value] & """", [value]))
        ElseIf [value].GetType() Is GetType(Date) Then
            ' Date.MinValue, which comes from an empty birth date, gives an empty cell. Other
            ' dates are formatted day first, for example 5 March 2010 as 05/03/2010.
            If CDate([value]) <> Date.MinValue Then
                sL = CDate([value]).ToString("dd/MM/yyyy")
            End If
        ElseIf [value].GetType() Is GetType(Boolean) Then
            ' Booleans are written as the literal words True or False.
            sL = CStr(IIf(CBool([value]), "True", "False"))
        End If
        Return sL
    End Function
End Class
