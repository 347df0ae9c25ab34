' Builds tab-separated, double-quoted import files for students and for staff (teachers and
' personnel) from a DataSet. It can also write an XML mapping file that pairs each header column
' with a target field, and it keeps the link settings in the single-row table
' ZZZ_ConfigCharlemagne. The two private structures define the columns: each field name is split
' on triple underscores into a label, a target field and an optional header text. Reflection over
' those fields produces both the header line (PreparerFichierMappageEtEntete) and each data line
' (GetLignePourFichierImport). ChargerConfig should run before the file builders, because the
' badge and forfait settings decide which card column appears and how day columns are named.
Imports VELRELIA.[Global]
Imports VELRELIA.Conversion

Public Class Charlemagne

#Region "Configuration"

    ''' <summary>
    ''' Chooses where the Badge value of each row goes. NePasImporter drops both card columns from
    ''' header and lines, MettreDansCarte keeps only the Hote_Carte column, and MettreDansCarte2
    ''' keeps only Hote_Carte2. Its integer value is what SauverConfig writes and ChargerConfig
    ''' casts back.
    ''' </summary>
    Public Enum ImportChampBadge
        NePasImporter = 0
        MettreDansCarte = 1
        MettreDansCarte2 = 2
    End Enum

    ''' <summary>
    ''' Each auto-property has a backing field with a leading underscore, which the rest of the
    ''' class reads and writes directly. These defaults match the values ChargerConfig restores when
    ''' the table has no row.
    ''' </summary>
    Public Property ConfigCharlemagne_PC As String = ""
    Public Property ConfigCharlemagne_ImportFichierXml As String = ""
    ''' <summary>
    ''' Nothing on a Date is the default Date value. IsDelaiImportAutomatiqueDepasse treats it as no
    ''' successful import yet, and SauverConfig writes it as Null.
    ''' </summary>
    Public Property ConfigCharlemagne_ImportLastSynchroOk As Date = Nothing
    ''' <summary>
    ''' Zero or less turns off the delay test in IsDelaiImportAutomatiqueDepasse.
    ''' </summary>
    Public Property ConfigCharlemagne_ImportDelaiJoursSynchro As Integer = 0
    Public Property ConfigCharlemagne_ImportChampBadge As ImportChampBadge = ImportChampBadge.NePasImporter
    Public Property ConfigCharlemagne_ImportTraiterCommensaux As Boolean = False
    Public Property ConfigCharlemagne_ImportJourForfaitModule As Boolean = False
    ''' <summary>
    ''' Comma-separated establishment identifiers read by IsEtablissementAImporter, for example
    ''' "3,7".
    ''' </summary>
    Public Property ConfigCharlemagne_ImportEtablissements As String = ""
    Public Property ConfigCharlemagne_ExportFichierTxt As String = ""
    Public Property ConfigCharlemagne_ExportLastSynchroOk As Date = Nothing
    ''' <summary>
    ''' 0 means no account and is saved as Null by SauverConfig.
    ''' </summary>
    Public Property ConfigCharlemagne_ExportComptePaiement_Id As Integer = 0

#End Region

#Region "Stuctures"

    ''' <summary>
    ''' Each field name holds a label, the target field and sometimes a header text, joined by
    ''' triple underscores. For Resp1CP___HoteInfos_Erecld___CP the header is "CP" and the mapping
    ''' target is HoteInfos_Erecld. Adding, renaming or reordering fields changes the file columns
    ''' directly, and a name with fewer than two non-empty parts makes both builders throw.
    ''' </summary>
    Private Structure StrucCommensalImport
        Dim Nom___Hote_Elenom As String
        Dim Prenom___Hote_ElePre As String
        Dim Regime___Regime_Lib As String
        Dim DateNaissance___Hote_Naissance___DATE_DE_NAISSANCE As String
        Dim Carte___Hote_Carte___NUMCARTE As String
        Dim Carte2___Hote_Carte2___NUMCARTE2 As String
        Dim Photo___Hote_Photo As String
        Dim Resp1Adr1___HoteInfos_Ereadr1___RUE As String
        Dim Resp1Adr2___HoteInfos_Ereadr2___COMPLÉMENT_DE_RUE As String
        Dim Resp1CP___HoteInfos_Erecld___CP As String
        Dim Resp1Ville___HoteInfos_Erelcom___VILLE As String
        Dim Resp1TelDom___HoteInfos_Tel_Dom___TÉLÉPHONE As String
        Dim Resp1TelPort___HoteInfos_Gsm_Tuteur___PORTABLE As String
        Dim Resp1Mail___HoteInfos_Mail2___EMAIL As String
    End Structure

    ''' <summary>
    ''' Same naming rule as the commensal structure; when a name has only two parts, its label (for
    ''' example "Classe") becomes the column header. The seven day fields are renamed in the header
    ''' and mapping when the forfait option is on.
    ''' </summary>
    Private Structure StrucEleveImport
        Dim Nom___Hote_Elenom As String
        Dim Prenom___Hote_ElePre As String
        Dim Identifiant___HoteInfos_Identifiant As String
        Dim Classe___Division_Divcod As String
        Dim Regime___Regime_Lib As String
        Dim Sexe___Hote_Elesexe As String
        Dim DateNaissance___Hote_Naissance___DATE_DE_NAISSANCE As String
        Dim Carte___Hote_Carte___NUMCARTE As String
        Dim Carte2___Hote_Carte2___NUMCARTE2 As String
        Dim Photo___Hote_Photo As String
        Dim Mail___HoteInfos_Mail1___EMAIL_ELEVE As String
        Dim Resp1Nom___HoteInfos_Erenom___NOM_RESP_LÉGAL1 As String
        Dim Resp1Prenom___HoteInfos_Erepre___PRENOM_RESP_LÉGAL1 As String
        Dim Resp1Adr1___HoteInfos_Ereadr1___LIGNE_1_ADRESSE_LÉGAL1 As String
        Dim Resp1Adr2___HoteInfos_Ereadr2___LIGNE_2_ADRESSE_LÉGAL1 As String
        Dim Resp1CP___HoteInfos_Erecld___CODE_POSTAL_RESP_LÉGAL1 As String
        Dim Resp1Ville___HoteInfos_Erelcom___COMMUNE_RESP_LÉGAL1 As String
        Dim Resp1TelDom___HoteInfos_Tel_Dom___TEL_MAISON_RESP_LÉGAL1 As String
        Dim Resp1TelBur___HoteInfos_Tel_Bur___TEL_TRAVAIL_RESP_LÉGAL1 As String
        Dim Resp1TelPort___HoteInfos_Gsm_Tuteur___TEL_MOBILE_RESP_LÉGAL1 As String
        Dim Resp1Mail___HoteInfos_Mail2___EMAIL_RESP_LÉGAL1 As String
        Dim Resp2Nom___HoteInfos_Erenom_Bis___NOM_RESP_LÉGAL2 As String
        Dim Resp2Prenom___HoteInfos_Erepre_Bis___PRENOM_RESP_LÉGAL2 As String
        Dim Resp2Adr1___HoteInfos_Ereadr1_Bis___LIGNE_1_ADRESSE_LÉGAL2 As String
        Dim Resp2Adr2___HoteInfos_Ereadr2_Bis___LIGNE_2_ADRESSE_LÉGAL2 As String
        Dim Resp2CP___HoteInfos_Erecld_Bis___CODE_POSTAL_RESP_LÉGAL2 As String
        Dim Resp2Ville___HoteInfos_Erelcom_Bis___COMMUNE_RESP_LÉGAL2 As String
        Dim Resp2TelDom___HoteInfos_Tel_Dom_Bis___TEL_MAISON_RESP_LÉGAL2 As String
        Dim Resp2TelBur___HoteInfos_Tel_Bur_Bis___TEL_TRAVAIL_RESP_LÉGAL2 As String
        Dim Resp2TelPort___HoteInfos_Gsm_Tuteur_Bis___TEL_MOBILE_RESP_LÉGAL2 As String
        Dim Resp2Mail___HoteInfos_Mail2_Bis___EMAIL_RESP_LÉGAL2 As String
        Dim Lundi___DroitRestoGrille_Lun As String
        Dim Mardi___DroitRestoGrille_Mar As String
        Dim Mercredi___DroitRestoGrille_Mer As String
        Dim Jeudi___DroitRestoGrille_Jeu As String
        Dim Vendredi___DroitRestoGrille_Ven As String
        Dim Samedi___DroitRestoGrille_Sam As String
        Dim Dimanche___DroitRestoGrille_Dim As String
        Dim Iban___HoteRib_Iban As String
        Dim Bic___HoteRib_Bic As String
        Dim Titulaire___HoteRib_Titulaire As String
        Dim Prelevement___HoteRib_AutorisePrelev As String
    End Structure

#End Region

#Region "Privées"

    ''' <summary>
    ''' Builds one data line by reading every public field of the chosen structure through
    ''' reflection, with the same field enumeration and card skips as
    ''' PreparerFichierMappageEtEntete, so each value sits under its header. Only the structure
    ''' selected by bCommensaux is read, and callers pass Nothing for the other one.
    ''' </summary>
    Private Function GetLignePourFichierImport(ByVal eleve As StrucEleveImport, ByVal commensal As StrucCommensalImport, ByVal bCommensaux As Boolean) As String

        GetLignePourFichierImport = ""

        Dim fields As System.Collections.IEnumerable = GetType(StrucEleveImport).GetFields(Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance)
        If bCommensaux Then
            fields = GetType(StrucCommensalImport).GetFields(Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance)
        End If

        For Each field As System.Reflection.FieldInfo In fields

            ' Example: "Carte2___Hote_Carte2___NUMCARTE2" becomes ["Carte2", "Hote_Carte2",
            ' "NUMCARTE2"], so tss(1) is the target field tested below.
            Dim tss() As String = field.Name.Replace("___", "#").Split(CChar("#"))
            If tss.Length < 2 OrElse tss(0).Trim.Length = 0 OrElse tss(1).Trim.Length = 0 Then
                Throw New Exception("ERREUR DE DEBUGGAGE !! " & field.Name & " n'est pas un nom valide pour un champ de " & CStr(IIf(bCommensaux, "StrucCommensalImport", "StrucEleveImport")))
            End If

            ' These two skips must stay identical to those in PreparerFichierMappageEtEntete;
            ' otherwise every column after the card would shift under the wrong header.
            If tss(1).Equals("Hote_Carte") AndAlso _ConfigCharlemagne_ImportChampBadge <> ImportChampBadge.MettreDansCarte Then Continue For
            If tss(1).Equals("Hote_Carte2") AndAlso _ConfigCharlemagne_ImportChampBadge <> ImportChampBadge.MettreDansCarte2 Then Continue For

            Dim sValeur As String

            If bCommensaux Then
                sValeur = CStr(field.GetValue(commensal))
            Else
                sValeur = CStr(field.GetValue(eleve))
            End If
            ' String fields never assigned are Nothing and become an empty quoted column. An
            ' apostrophe followed by a space loses the space, so "D' Artagnan" becomes
            ' "D'Artagnan".
            If sValeur Is Nothing Then sValeur = "" Else If sValeur.Contains("' ") Then sValeur = sValeur.Replace("' ", "'")

            ' The tab goes before every value except the first, so N kept fields give N-1 tabs.
            If GetLignePourFichierImport.Length > 0 Then GetLignePourFichierImport &= vbTab
            GetLignePourFichierImport &= """" & sValeur & """" 'ChrW(34)

        Next

    End Function

    ''' <summary>
    ''' Returns the tab-separated, quoted header line. When a mapping path is given, it also writes
    ''' an XML file with one Mapping row (NameTS = target field, Selection = header text) per kept
    ''' column. The DataSet name DocumentElement becomes the root element of that XML.
    ''' </summary>
    Private Function PreparerFichierMappageEtEntete(ByVal sFichierMappage As String, ByVal bCommensaux As Boolean) As String

        PreparerFichierMappageEtEntete = ""

        Dim dsMappage As New DataSet("DocumentElement")
        dsMappage.Tables.Add("Mapping")
        dsMappage.Tables("Mapping").Columns.Add("NameTS")
        dsMappage.Tables("Mapping").Columns.Add("Selection")

        Dim fields As System.Collections.IEnumerable = GetType(StrucEleveImport).GetFields(Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance)
        If bCommensaux Then fields = GetType(StrucCommensalImport).GetFields(Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance)

        For Each field As System.Reflection.FieldInfo In fields

            Dim tss() As String = field.Name.Replace("___", "#").Split(CChar("#"))
            If tss.Length < 2 OrElse tss(0).Trim.Length = 0 OrElse tss(1).Trim.Length = 0 Then
                Throw New Exception("ERREUR DE DEBUGGAGE !! " & field.Name & " n'est pas un nom valide pour un champ de " & CStr(IIf(bCommensaux, "StrucCommensalImport", "StrucEleveImport")))
            End If

            If tss(1).Equals("Hote_Carte") AndAlso _ConfigCharlemagne_ImportChampBadge <> ImportChampBadge.MettreDansCarte Then Continue For
            If tss(1).Equals("Hote_Carte2") AndAlso _ConfigCharlemagne_ImportChampBadge <> ImportChampBadge.MettreDansCarte2 Then Continue For

            Dim sNom As String = tss(0)
            ' With a third part, the header is that part with underscores turned into spaces, so
            ' "LIGNE_1_ADRESSE_LÉGAL1" gives "LIGNE 1 ADRESSE LÉGAL1". Otherwise the label is
            ' used.
            If tss.Length = 3 Then sNom = tss(2).Replace("_", " ")
            ' With the forfait option, "Lundi___DroitRestoGrille_Lun" maps to ForfaitModule_Lun
            ' under the header "Lundi AU FORFAIT". Only the mapping and header change;
            ' GetLignePourFichierImport outputs the same day values.
            If _ConfigCharlemagne_ImportJourForfaitModule AndAlso tss(1).Contains("DroitRestoGrille") Then
                tss(1) = tss(1).Replace("DroitRestoGrille", "ForfaitModule")
                sNom &= " AU FORFAIT"
            End If

            ' Comparing a String with Nothing through <> treats Nothing as an empty string, so
            ' both Nothing and "" skip the mapping rows and the XML write.
            If sFichierMappage <> Nothing AndAlso sFichierMappage.Length > 0 Then
                AjouterMappage(dsMappage, tss(1), sNom)
            End If

            If PreparerFichierMappageEtEntete.Length > 0 Then PreparerFichierMappageEtEntete &= vbTab
            PreparerFichierMappageEtEntete &= """" & sNom & """" 'ChrW(34)

        Next

        If sFichierMappage <> Nothing AndAlso sFichierMappage.Length > 0 Then dsMappage.WriteXml(sFichierMappage)

    End Function

    ''' <summary>
    ''' Appends one Mapping row. The table and its two columns must already exist, as created at the
    ''' start of PreparerFichierMappageEtEntete.
    ''' </summary>
    Private Sub AjouterMappage(ByVal dsMappage As DataSet, ByVal sNameTS As String, ByVal sSelection As String)

        Dim drMappage As DataRow = dsMappage.Tables("Mapping").NewRow
        drMappage.Item("NameTS") = sNameTS
        drMappage.Item("Selection") = sSelection
        dsMappage.Tables("Mapping").Rows.Add(drMappage)

    End Sub

#End Region

#Region "Publiques"

    ''' <summary>
    ''' Loads the first row of ZZZ_ConfigCharlemagne into the properties and returns False only when
    ''' the query fails. With no row, every setting is reset to its default and True is returned, so
    ''' callers cannot tell an empty table from a saved default configuration.
    ''' </summary>
    Public Function ChargerConfig() As Boolean
        'cf. toutes les variables commencant par _ConfigCharlemagne

        Dim dsConfig As New DataSet

        If Not Variables.BDD.ExecuteSelect("SELECT * FROM ZZZ_ConfigCharlemagne", "ConfigCharlemagne", dsConfig) Then Return False

        If dsConfig.Tables(0).Rows.Count > 0 Then

            _ConfigCharlemagne_PC = CStr(dsConfig.Tables(0).Rows(0)("ConfigCharlemagne_PC"))
            _ConfigCharlemagne_ImportFichierXml = CStr(dsConfig.Tables(0).Rows(0)("ConfigCharlemagne_ImportFichierXml"))
            ' Only the two dates and the payment account go through Convert.SiDbNull. The other
            ' columns are converted directly, so they must hold non-null values or the conversion
            ' throws.
            _ConfigCharlemagne_ImportLastSynchroOk = CDate(Convert.SiDbNull(dsConfig.Tables(0).Rows(0)("ConfigCharlemagne_ImportLastSynchroOk"), Convert.RetourDbNull.Nothing))
            _ConfigCharlemagne_ImportDelaiJoursSynchro = CInt(dsConfig.Tables(0).Rows(0)("ConfigCharlemagne_ImportDelaiJoursSynchro"))
            ' The stored integer becomes the enum value as is; 0, 1 and 2 are the values the
            ' builders act on.
            _ConfigCharlemagne_ImportChampBadge = CType(dsConfig.Tables(0).Rows(0)("ConfigCharlemagne_ImportChampBadge"), ImportChampBadge)
            _ConfigCharlemagne_ImportTraiterCommensaux = CBool(dsConfig.Tables(0).Rows(0)("ConfigCharlemagne_ImportTraiterCommensaux"))
            _ConfigCharlemagne_ImportJourForfaitModule = CBool(dsConfig.Tables(0).Rows(0)("ConfigCharlemagne_ImportJourForfaitModule"))
            _ConfigCharlemagne_ImportEtablissements = CStr(dsConfig.Tables(0).Rows(0)("ConfigCharlemagne_ImportEtablissements"))
            _ConfigCharlemagne_ExportFichierTxt = CStr(dsConfig.Tables(0).Rows(0)("ConfigCharlemagne_ExportFichierTxt"))
            _ConfigCharlemagne_ExportLastSynchroOk = CDate(Convert.SiDbNull(dsConfig.Tables(0).Rows(0)("ConfigCharlemagne_ExportLastSynchroOk"), Convert.RetourDbNull.Nothing))
            _ConfigCharlemagne_ExportComptePaiement_Id = CInt(Convert.SiDbNull(dsConfig.Tables(0).Rows(0)("ConfigCharlemagne_ExportComptePaiement_Id"), Convert.RetourDbNull.Nothing))

        Else

            _ConfigCharlemagne_PC = ""
            _ConfigCharlemagne_ImportFichierXml = ""
            _ConfigCharlemagne_ImportLastSynchroOk = Nothing
            _ConfigCharlemagne_ImportDelaiJoursSynchro = 0
            _ConfigCharlemagne_ImportChampBadge = ImportChampBadge.NePasImporter
            _ConfigCharlemagne_ImportTraiterCommensaux = False
            _ConfigCharlemagne_ImportJourForfaitModule = False
            _ConfigCharlemagne_ImportEtablissements = ""
            _ConfigCharlemagne_ExportFichierTxt = ""
            _ConfigCharlemagne_ExportLastSynchroOk = Nothing
            _ConfigCharlemagne_ExportComptePaiement_Id = 0

        End If

        Return True

    End Function

    ''' <summary>
    ''' Writes the staff import file: teacher lines from ENSEIGNANT, then personnel lines from
    ''' PERSONNEL, all with the regime set to "Commensal", below the header. Existing output and
    ''' mapping files are deleted first. The file is written in code page 1252 even when both tables
    ''' are empty, and then holds only the header and a line break.
    ''' </summary>
    Public Sub CreerFichierCommensaux(ByVal dsCharlemagne As DataSet, ByVal sFichierCommensaux As String, Optional ByVal sFichierMappage As String = Nothing)

        If System.IO.File.Exists(sFichierCommensaux) Then System.IO.File.Delete(sFichierCommensaux)
        If System.IO.File.Exists(sFichierMappage) Then System.IO.File.Delete(sFichierMappage)

        Dim comm As StrucCommensalImport

        Dim entete As String = PreparerFichierMappageEtEntete(sFichierMappage, True)
        Dim contenu As String = ""

        For Each drEns As DataRow In dsCharlemagne.Tables.Item("ENSEIGNANT").Rows
            ' A fresh structure per row keeps values from the previous row out of the current
            ' line.
            comm = New StrucCommensalImport
            comm.Nom___Hote_Elenom = CStr(drEns("Nom"))
            comm.Prenom___Hote_ElePre = CStr(drEns("Prenom"))
            comm.Regime___Regime_Lib = "Commensal"
            comm.DateNaissance___Hote_Naissance___DATE_DE_NAISSANCE = CStr(drEns("Datenaissance"))
            ' Only the card field chosen by the configuration is filled. With NePasImporter the
            ' Badge column is neither read nor output.
            Select Case _ConfigCharlemagne_ImportChampBadge
                Case ImportChampBadge.MettreDansCarte : comm.Carte___Hote_Carte___NUMCARTE = CStr(drEns("Badge"))
                Case ImportChampBadge.MettreDansCarte2 : comm.Carte2___Hote_Carte2___NUMCARTE2 = CStr(drEns("Badge"))
                Case ImportChampBadge.NePasImporter
            End Select
            comm.Photo___Hote_Photo = CStr(drEns("Photos"))
            comm.Resp1Adr1___HoteInfos_Ereadr1___RUE = CStr(drEns("Adr1"))
            comm.Resp1Adr2___HoteInfos_Ereadr2___COMPLÉMENT_DE_RUE = CStr(drEns("Adr2"))
            comm.Resp1CP___HoteInfos_Erecld___CP = CStr(drEns("CP"))
            comm.Resp1Ville___HoteInfos_Erelcom___VILLE = CStr(drEns("Ville"))
            comm.Resp1TelDom___HoteInfos_Tel_Dom___TÉLÉPHONE = CStr(drEns("Tel1"))
            comm.Resp1TelPort___HoteInfos_Gsm_Tuteur___PORTABLE = CStr(drEns("Telport"))
            comm.Resp1Mail___HoteInfos_Mail2___EMAIL = CStr(drEns("Mail"))

            ' bCommensaux is True, so only the commensal structure is read and Nothing is passed
            ' for the student.
            contenu &= GetLignePourFichierImport(Nothing, comm, True) & vbCrLf
        Next

        ' Personnel lines follow the teacher lines in the same file, with the same column layout.
        For Each drPers As DataRow In dsCharlemagne.Tables.Item("PERSONNEL").Rows
            comm = New StrucCommensalImport
            comm.Nom___Hote_Elenom = CStr(drPers("Nom"))
            comm.Prenom___Hote_ElePre = CStr(drPers("Prenom"))
            comm.Regime___Regime_Lib = "Commensal"
            comm.DateNaissance___Hote_Naissance___DATE_DE_NAISSANCE = CStr(drPers("Datenaissance"))
            Select Case _ConfigCharlemagne_ImportChampBadge
                Case ImportChampBadge.MettreDansCarte : comm.Carte___Hote_Carte___NUMCARTE = CStr(drPers("Badge"))
                Case ImportChampBadge.MettreDansCarte2 : comm.Carte2___Hote_Carte2___NUMCARTE2 = CStr(drPers("Badge"))
                Case ImportChampBadge.NePasImporter
            End Select
            comm.Photo___Hote_Photo = CStr(drPers("Photos"))
            comm.Resp1Adr1___HoteInfos_Ereadr1___RUE = CStr(drPers("Adr1"))
            comm.Resp1Adr2___HoteInfos_Ereadr2___COMPLÉMENT_DE_RUE = CStr(drPers("Adr2"))
            comm.Resp1CP___HoteInfos_Erecld___CP = CStr(drPers("CP"))
            comm.Resp1Ville___HoteInfos_Erelcom___VILLE = CStr(drPers("Ville"))
            comm.Resp1TelDom___HoteInfos_Tel_Dom___TÉLÉPHONE = CStr(drPers("Tel1"))
            comm.Resp1TelPort___HoteInfos_Gsm_Tuteur___PORTABLE = CStr(drPers("Telport"))
            comm.Resp1Mail___HoteInfos_Mail2___EMAIL = CStr(drPers("Mail"))

            contenu &= GetLignePourFichierImport(Nothing, comm, True) & vbCrLf
        Next

        System.IO.File.WriteAllText(sFichierCommensaux, entete & vbCrLf & contenu, System.Text.Encoding.GetEncoding(1252))

    End Sub

    ''' <summary>
    ''' Writes the student import file, for only the establishment given by iIdentifiantEtab when it
    ''' is positive, otherwise for every ETABLISSEMENT row. For each student it resolves class and
    ''' regime labels, copies the weekday rights, and fills up to two legal responsibles plus bank
    ''' details. Unlike the staff file, nothing is written when no student line was produced,
    ''' although the old file has already been deleted.
    ''' </summary>
    Public Sub CreerFichierEleves(ByVal dsCharlemagne As DataSet, ByVal sFichierEleves As String, Optional ByVal sFichierMappage As String = Nothing, Optional ByVal iIdentifiantEtab As Integer = -1)

        If System.IO.File.Exists(sFichierEleves) Then System.IO.File.Delete(sFichierEleves)
        If sFichierMappage <> Nothing AndAlso sFichierMappage.Length > 0 AndAlso System.IO.File.Exists(sFichierMappage) Then System.IO.File.Delete(sFichierMappage)

        Dim eleve As StrucEleveImport

        Dim entete As String = PreparerFichierMappageEtEntete(sFichierMappage, False)
        Dim contenu As String = ""

        For Each drEtab As DataRow In dsCharlemagne.Tables.Item("ETABLISSEMENT").Rows
            If iIdentifiantEtab > 0 AndAlso drEtab("Identifiant") <> iIdentifiantEtab Then Continue For
            ' Students are linked to their establishment through the Etablissement column, which
            ' holds the establishment's Identifiant.
            Dim drsEleve() As DataRow = Utils.SelectRowsFromDatatable(dsCharlemagne.Tables.Item("ELEVE"), "Etablissement", CStr(drEtab("Identifiant")))
            If drsEleve.Length = 0 Then Continue For
            For Each drEleve As DataRow In drsEleve

                eleve = New StrucEleveImport
                eleve.Nom___Hote_Elenom = CStr(drEleve("Nom"))
                eleve.Prenom___Hote_ElePre = CStr(drEleve("Prenom"))
                eleve.Identifiant___HoteInfos_Identifiant = CStr(drEleve("IdEleve"))

                ' A class of "0" or "" gives " Inconnue" with a leading space. Any other value is
                ' looked up by Identifiant in CLASSE, and that row's Code is exported.
                If drEleve("CLASSE").Equals("0") OrElse drEleve("CLASSE").Equals("") Then eleve.Classe___Division_Divcod = " Inconnue" Else eleve.Classe___Division_Divcod = Utils.GetValeurFiltreeDansTable(dsCharlemagne.Tables.Item("CLASSE"), "Identifiant", CStr(drEleve("CLASSE")), "Code")
                ' Regime "0" gives "Externe" and an empty regime gives " Inconnue". Otherwise the
                ' Libelle of the matching REGIME row is used.
                If drEleve("REGIME").Equals("0") Then eleve.Regime___Regime_Lib = "Externe" Else If drEleve("REGIME").Equals("") Then eleve.Regime___Regime_Lib = " Inconnue" Else eleve.Regime___Regime_Lib = Utils.GetValeurFiltreeDansTable(dsCharlemagne.Tables.Item("REGIME"), "Identifiant", CStr(drEleve("REGIME")), "Libelle")
                eleve.Sexe___Hote_Elesexe = CStr(drEleve("Sexe"))
                eleve.DateNaissance___Hote_Naissance___DATE_DE_NAISSANCE = CStr(drEleve("Datenaissance"))
                Select Case _ConfigCharlemagne_ImportChampBadge
                    Case ImportChampBadge.MettreDansCarte : eleve.Carte___Hote_Carte___NUMCARTE = CStr(drEleve("Badge"))
                    Case ImportChampBadge.MettreDansCarte2 : eleve.Carte2___Hote_Carte2___NUMCARTE2 = CStr(drEleve("Badge"))
                    Case ImportChampBadge.NePasImporter
                End Select
                eleve.Photo___Hote_Photo = CStr(drEleve("Photos"))
                eleve.Mail___HoteInfos_Mail1___EMAIL_ELEVE = CStr(drEleve("Mail"))

                eleve.Lundi___DroitRestoGrille_Lun = CStr(drEleve("Lundi"))
                eleve.Mardi___DroitRestoGrille_Mar = CStr(drEleve("Mardi"))
                eleve.Mercredi___DroitRestoGrille_Mer = CStr(drEleve("Mercredi"))
                eleve.Jeudi___DroitRestoGrille_Jeu = CStr(drEleve("Jeudi"))
                eleve.Vendredi___DroitRestoGrille_Ven = CStr(drEleve("Vendredi"))
                eleve.Samedi___DroitRestoGrille_Sam = CStr(drEleve("Samedi"))
                eleve.Dimanche___DroitRestoGrille_Dim = CStr(drEleve("Dimanche"))

                ' Responsibles are reached in three hops: RESPONSABLES_ELEVE rows by ELEVE_Id,
                ' then RESP rows by RESPONSABLES_ELEVE_Id, then the RESPONSABLE row by
                ' Identifiant. iCptResps counts the slots filled from RESPONSABLE rows, at most
                ' two.
                Dim drsResponsable_Eleve() As DataRow = Utils.SelectRowsFromDatatable(dsCharlemagne.Tables.Item("RESPONSABLES_ELEVE"), "ELEVE_Id", CStr(drEleve("ELEVE_Id")))
                Dim iCptResps As Integer = 0
                For Each drResponsable_Eleve As DataRow In drsResponsable_Eleve
                    Dim drsResp() As DataRow = Utils.SelectRowsFromDatatable(dsCharlemagne.Tables.Item("RESP"), "RESPONSABLES_ELEVE_Id", CStr(drResponsable_Eleve("RESPONSABLES_ELEVE_Id")))
                    For Each drResp As DataRow In drsResp

                        ' Once both slots are taken, the remaining RESP rows are skipped. The
                        ' outer loop still runs, but each inner loop exits at once.
                        If iCptResps >= 2 Then Exit For

                        Dim drsResponsable() As DataRow = Utils.SelectRowsFromDatatable(dsCharlemagne.Tables.Item("RESPONSABLE"), "Identifiant", CStr(drResp("Identifiant")))

                        If drsResponsable.Length > 0 Then

                            ' Bank details come from the first responsible that has both an IBAN
                            ' and a BIC. One with only one of them is passed over, and later
                            ' responsibles are still tried. Spaces are removed, so "AB12 3456"
                            ' becomes "AB123456".
                            If eleve.Iban___HoteRib_Iban Is Nothing OrElse eleve.Iban___HoteRib_Iban.Length = 0 Then
                                If drsResponsable(0)("Iban").ToString.Length > 0 Then
                                    If eleve.Bic___HoteRib_Bic Is Nothing OrElse eleve.Bic___HoteRib_Bic.Length = 0 Then
                                        If drsResponsable(0)("Bic").ToString.Length > 0 Then
                                            eleve.Iban___HoteRib_Iban = drsResponsable(0)("Iban").Replace(" ", "")
                                            eleve.Bic___HoteRib_Bic = drsResponsable(0)("Bic").Replace(" ", "")
                                            eleve.Titulaire___HoteRib_Titulaire = IIf(drsResponsable(0)("Particule1").ToString.Trim.Length > 0, drsResponsable(0)("Particule1").ToString.Trim & " ", "") & drsResponsable(0)("Nom1") & " " & drsResponsable(0)("Prenom1")
                                            ' Prelevement is "1" only when the trimmed
                                            ' ModeReglement equals "PRE", otherwise "0".
                                            eleve.Prelevement___HoteRib_AutorisePrelev = IIf(drsResponsable(0)("ModeReglement").ToString.Trim.Equals("PRE"), "1", "0")
                                        End If
                                    End If
                                End If
                            End If

                            ' A RESPONSABLE row can carry two persons, with fields ending in 1 and
                            ' 2. Person 1 fills slot 1 if it is empty, else slot 2. Person 2 is
                            ' read only when person 1 has a name, and fills slot 2 only when
                            ' exactly one slot is taken. A row with Nom1 and Nom2 fills both
                            ' slots; two rows with only Nom1 fill slot 1, then slot 2.
                            If drsResponsable(0)("Nom1").ToString.Length > 0 Then
                                If iCptResps = 0 Then
                                    eleve.Resp1Nom___HoteInfos_Erenom___NOM_RESP_LÉGAL1 = IIf(drsResponsable(0)("Particule1").ToString.Trim.Length > 0, drsResponsable(0)("Particule1").ToString.Trim & " ", "") & drsResponsable(0)("Nom1")
                                    eleve.Resp1Prenom___HoteInfos_Erepre___PRENOM_RESP_LÉGAL1 = drsResponsable(0)("Prenom1")
                                    eleve.Resp1Adr1___HoteInfos_Ereadr1___LIGNE_1_ADRESSE_LÉGAL1 = CStr(drsResponsable(0)("Adr1"))
                                    eleve.Resp1Adr2___HoteInfos_Ereadr2___LIGNE_2_ADRESSE_LÉGAL1 = CStr(drsResponsable(0)("Adr2"))
                                    eleve.Resp1CP___HoteInfos_Erecld___CODE_POSTAL_RESP_LÉGAL1 = CStr(drsResponsable(0)("CP"))
                                    eleve.Resp1Ville___HoteInfos_Erelcom___COMMUNE_RESP_LÉGAL1 = CStr(drsResponsable(0)("Ville"))
                                    eleve.Resp1TelDom___HoteInfos_Tel_Dom___TEL_MAISON_RESP_LÉGAL1 = CStr(drsResponsable(0)("TelDomicile"))
                                    eleve.Resp1TelBur___HoteInfos_Tel_Bur___TEL_TRAVAIL_RESP_LÉGAL1 = CStr(drsResponsable(0)("TelPro1"))
                                    eleve.Resp1TelPort___HoteInfos_Gsm_Tuteur___TEL_MOBILE_RESP_LÉGAL1 = CStr(drsResponsable(0)("TelPortable1"))
                                    eleve.Resp1Mail___HoteInfos_Mail2___EMAIL_RESP_LÉGAL1 = CStr(drsResponsable(0)("Mail1"))
                                    iCptResps += 1
                                Else
                                    eleve.Resp2Nom___HoteInfos_Erenom_Bis___NOM_RESP_LÉGAL2 = IIf(drsResponsable(0)("Particule1").ToString.Trim.Length > 0, drsResponsable(0)("Particule1").ToString.Trim & " ", "") & drsResponsable(0)("Nom1")
                                    eleve.Resp2Prenom___HoteInfos_Erepre_Bis___PRENOM_RESP_LÉGAL2 = drsResponsable(0)("Prenom1")
                                    eleve.Resp2Adr1___HoteInfos_Ereadr1_Bis___LIGNE_1_ADRESSE_LÉGAL2 = CStr(drsResponsable(0)("Adr1"))
                                    eleve.Resp2Adr2___HoteInfos_Ereadr2_Bis___LIGNE_2_ADRESSE_LÉGAL2 = CStr(drsResponsable(0)("Adr2"))
                                    eleve.Resp2CP___HoteInfos_Erecld_Bis___CODE_POSTAL_RESP_LÉGAL2 = CStr(drsResponsable(0)("CP"))
                                    eleve.Resp2Ville___HoteInfos_Erelcom_Bis___COMMUNE_RESP_LÉGAL2 = CStr(drsResponsable(0)("Ville"))
                                    eleve.Resp2TelDom___HoteInfos_Tel_Dom_Bis___TEL_MAISON_RESP_LÉGAL2 = CStr(drsResponsable(0)("TelDomicile"))
                                    eleve.Resp2TelBur___HoteInfos_Tel_Bur_Bis___TEL_TRAVAIL_RESP_LÉGAL2 = CStr(drsResponsable(0)("TelPro1"))
                                    eleve.Resp2TelPort___HoteInfos_Gsm_Tuteur_Bis___TEL_MOBILE_RESP_LÉGAL2 = CStr(drsResponsable(0)("TelPortable1"))
                                    eleve.Resp2Mail___HoteInfos_Mail2_Bis___EMAIL_RESP_LÉGAL2 = CStr(drsResponsable(0)("Mail1"))
                                    iCptResps += 1
                                End If

                                ' Person 2 supplies name, work and mobile phones and mail, but no
                                ' address or home phone, so those slot-2 fields stay empty in this
                                ' case.
                                If drsResponsable(0)("Nom2").ToString.Length > 0 Then
                                    If iCptResps = 1 Then
                                        eleve.Resp2Nom___HoteInfos_Erenom_Bis___NOM_RESP_LÉGAL2 = IIf(drsResponsable(0)("Particule2").ToString.Trim.Length > 0, drsResponsable(0)("Particule2").ToString.Trim & " ", "") & drsResponsable(0)("Nom2")
                                        eleve.Resp2Prenom___HoteInfos_Erepre_Bis___PRENOM_RESP_LÉGAL2 = drsResponsable(0)("Prenom2")
                                        eleve.Resp2TelBur___HoteInfos_Tel_Bur_Bis___TEL_TRAVAIL_RESP_LÉGAL2 = CStr(drsResponsable(0)("TelPro2"))
                                        eleve.Resp2TelPort___HoteInfos_Gsm_Tuteur_Bis___TEL_MOBILE_RESP_LÉGAL2 = CStr(drsResponsable(0)("TelPortable2"))
                                        eleve.Resp2Mail___HoteInfos_Mail2_Bis___EMAIL_RESP_LÉGAL2 = CStr(drsResponsable(0)("Mail2"))
                                        iCptResps += 1
                                    End If
                                End If
                            End If

                        Else

                            ' When no RESPONSABLE row matches, the RESP row's own Nom and Prenom
                            ' are used and iCptResps does not change. The first such row goes to
                            ' slot 2. A later one moves slot 2 into an empty slot 1 and takes slot
                            ' 2, and is ignored when both names are set.
                            If eleve.Resp2Nom___HoteInfos_Erenom_Bis___NOM_RESP_LÉGAL2 Is Nothing Then
                                eleve.Resp2Nom___HoteInfos_Erenom_Bis___NOM_RESP_LÉGAL2 = CStr(drResp("Nom"))
                                eleve.Resp2Prenom___HoteInfos_Erepre_Bis___PRENOM_RESP_LÉGAL2 = CStr(drResp("Prenom"))
                            ElseIf eleve.Resp1Nom___HoteInfos_Erenom___NOM_RESP_LÉGAL1 Is Nothing Then
                                eleve.Resp1Nom___HoteInfos_Erenom___NOM_RESP_LÉGAL1 = eleve.Resp2Nom___HoteInfos_Erenom_Bis___NOM_RESP_LÉGAL2
                                eleve.Resp1Prenom___HoteInfos_Erepre___PRENOM_RESP_LÉGAL1 = eleve.Resp2Prenom___HoteInfos_Erepre_Bis___PRENOM_RESP_LÉGAL2
                                eleve.Resp2Nom___HoteInfos_Erenom_Bis___NOM_RESP_LÉGAL2 = CStr(drResp("Nom"))
                                eleve.Resp2Prenom___HoteInfos_Erepre_Bis___PRENOM_RESP_LÉGAL2 = CStr(drResp("Prenom"))
                            End If
                        End If

                    Next
                Next

                ' No student keeps only a second responsible: a lone slot-2 name and first name
                ' move to slot 1. A single unmatched RESP row therefore ends up as responsible 1.
                ' Only these two fields move.
                If eleve.Resp1Nom___HoteInfos_Erenom___NOM_RESP_LÉGAL1 Is Nothing AndAlso eleve.Resp2Nom___HoteInfos_Erenom_Bis___NOM_RESP_LÉGAL2 IsNot Nothing Then
                    eleve.Resp1Nom___HoteInfos_Erenom___NOM_RESP_LÉGAL1 = eleve.Resp2Nom___HoteInfos_Erenom_Bis___NOM_RESP_LÉGAL2
                    eleve.Resp1Prenom___HoteInfos_Erepre___PRENOM_RESP_LÉGAL1 = eleve.Resp2Prenom___HoteInfos_Erepre_Bis___PRENOM_RESP_LÉGAL2
                    eleve.Resp2Nom___HoteInfos_Erenom_Bis___NOM_RESP_LÉGAL2 = Nothing
                    eleve.Resp2Prenom___HoteInfos_Erepre_Bis___PRENOM_RESP_LÉGAL2 = Nothing
                End If

                contenu &= GetLignePourFichierImport(eleve, Nothing, False) & vbCrLf

            Next
        Next

        ' An empty content means no establishment produced a student line, and then no file, not
        ' even a header, is created.
        If contenu.Length > 0 Then System.IO.File.WriteAllText(sFichierEleves, entete & vbCrLf & contenu, System.Text.Encoding.GetEncoding(1252))

    End Sub

    ''' <summary>
    ''' True when the automatic import is due. The delay must be positive, and either no successful
    ''' import is recorded or at least that many calendar days have passed. Only date parts are
    ''' compared: with a delay of 3 and a last import 3 days ago, 3 &gt;= 3 gives True whatever the
    ''' time of day.
    ''' </summary>
    Public Function IsDelaiImportAutomatiqueDepasse() As Boolean
        If _ConfigCharlemagne_ImportDelaiJoursSynchro > 0 Then
            If _ConfigCharlemagne_ImportLastSynchroOk = Nothing Then
                Return True
            ElseIf (Now.Date - _ConfigCharlemagne_ImportLastSynchroOk.Date).Days >= _ConfigCharlemagne_ImportDelaiJoursSynchro Then
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns True when iEtab is in the comma-separated list, each piece being converted to
    ''' Integer by the For Each. With the list "4,12" and iEtab 12, it returns True. An empty list
    ''' gives False.
    ''' </summary>
    Public Function IsEtablissementAImporter(ByVal iEtab As Integer) As Boolean
        If String.IsNullOrEmpty(_ConfigCharlemagne_ImportEtablissements) Then Return False
        Dim sTs() As String = _ConfigCharlemagne_ImportEtablissements.Split(","c)
        For Each i As Integer In sTs
            If i = iEtab Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' True only on the machine whose DNS host name equals ConfigCharlemagne_PC under the string =
    ''' operator. An empty host name gives False.
    ''' </summary>
    Public Function IsPcLiaisonCharlemagne() As Boolean
        Dim sHostName As String = System.Net.Dns.GetHostName
        If String.IsNullOrEmpty(sHostName) Then Return False
        Return sHostName = _ConfigCharlemagne_PC
    End Function

    'Liaison par la base Pronote (et non par Charlemagne) : le fichier d'import configuré est "Pronote", que TSSynchroCharlemagne convertit
    Public Shared Function IsClientUtilisantLiaisonBasePronoteEtNonPasLiaisonCharlemagne() As Boolean
        ' A separate instance is loaded so callers need no configured object. A failed load gives
        ' False through AndAlso, without reading the path.
        Dim oConfig As New Charlemagne
        Return oConfig.ChargerConfig() AndAlso System.IO.Path.GetFileNameWithoutExtension(oConfig.ConfigCharlemagne_ImportFichierXml) = "Pronote"
    End Function

    ''' <summary>
    ''' Replaces the table contents with one row built from the current properties: all rows are
    ''' deleted, then one row is inserted. If the delete fails nothing is inserted, and if the
    ''' insert fails the table stays empty, so ChargerConfig then restores defaults; both cases
    ''' return False.
    ''' </summary>
    Public Function SauverConfig() As Boolean

        If Not Variables.BDD.ExecuteDelete("DELETE FROM ZZZ_ConfigCharlemagne") Then Return False

        Dim sQuery As String = ""

        sQuery = " INSERT INTO ZZZ_ConfigCharlemagne ("
        sQuery &= "ConfigCharlemagne_PC, "
        sQuery &= "ConfigCharlemagne_ImportFichierXml, "
        sQuery &= "ConfigCharlemagne_ImportLastSynchroOk, "
        sQuery &= "ConfigCharlemagne_ImportDelaiJoursSynchro, "
        sQuery &= "ConfigCharlemagne_ImportChampBadge, "
        sQuery &= "ConfigCharlemagne_ImportTraiterCommensaux, "
        sQuery &= "ConfigCharlemagne_ImportJourForfaitModule, "
        sQuery &= "ConfigCharlemagne_ImportEtablissements, "
        sQuery &= "ConfigCharlemagne_ExportFichierTxt, "
        sQuery &= "ConfigCharlemagne_ExportLastSynchroOk, "
        sQuery &= "ConfigCharlemagne_ExportComptePaiement_Id "
        sQuery &= ") "
        sQuery &= "VALUES ("
        sQuery &= Convert.ToTxtBDD(_ConfigCharlemagne_PC) & ", "
        sQuery &= Convert.ToTxtBDD(_ConfigCharlemagne_ImportFichierXml) & ", "
        ' The default Date value is stored as Null, the form ChargerConfig reads back through
        ' Convert.SiDbNull.
        sQuery &= IIf(_ConfigCharlemagne_ImportLastSynchroOk = Nothing, "Null", Convert.ToDateBDD(CStr(_ConfigCharlemagne_ImportLastSynchroOk))) & ", "
        sQuery &= _ConfigCharlemagne_ImportDelaiJoursSynchro & ", "
        sQuery &= CStr(_ConfigCharlemagne_ImportChampBadge) & ", "
        ' VB converts the Boolean to text when concatenating, so the SQL receives its string form.
        sQuery &= _ConfigCharlemagne_ImportTraiterCommensaux & ", "
        sQuery &= _ConfigCharlemagne_ImportJourForfaitModule & ", "
        sQuery &= Convert.ToTxtBDD(_ConfigCharlemagne_ImportEtablissements) & ", "
        sQuery &= Convert.ToTxtBDD(_ConfigCharlemagne_ExportFichierTxt) & ", "
        sQuery &= IIf(_ConfigCharlemagne_ExportLastSynchroOk = Nothing, "Null", Convert.ToDateBDD(CStr(_ConfigCharlemagne_ExportLastSynchroOk))) & ", "
        ' 0 is saved as Null, matching the no-account meaning of the property.
        sQuery &= IIf(_ConfigCharlemagne_ExportComptePaiement_Id = 0, "Null", _ConfigCharlemagne_ExportComptePaiement_Id)
        sQuery &= ") "

        If Not Variables.BDD.ExecuteInsert(sQuery) Then Return False

        Return True

    End Function

    ''' <summary>
    ''' Stamps the current date and time in memory and in the table. The UPDATE has no WHERE clause,
    ''' so it sets every row, which fits the single row SauverConfig keeps. The in-memory value has
    ''' already changed even when the update fails.
    ''' </summary>
    Public Function UpdateDateDernierExport() As Boolean

        _ConfigCharlemagne_ExportLastSynchroOk = Now

        Dim sQuery As String = " UPDATE ZZZ_ConfigCharlemagne SET "
        sQuery &= " ConfigCharlemagne_ExportLastSynchroOk = " & Convert.ToDateBDD(CStr(_ConfigCharlemagne_ExportLastSynchroOk))

        If Not Variables.BDD.ExecuteUpdate(sQuery) Then Return False

        Return True

    End Function

    ''' <summary>
    ''' Same as UpdateDateDernierExport for the import date. IsDelaiImportAutomatiqueDepasse counts
    ''' the delay from this stored moment.
    ''' </summary>
    Public Function UpdateDateDernierImport() As Boolean

        _ConfigCharlemagne_ImportLastSynchroOk = Now

        Dim sQuery As String = " UPDATE ZZZ_ConfigCharlemagne SET "
        sQuery &= " ConfigCharlemagne_ImportLastSynchroOk = " & Convert.ToDateBDD(CStr(_ConfigCharlemagne_ImportLastSynchroOk))

        If Not Variables.BDD.ExecuteUpdate(sQuery) Then Return False

        Return True

    End Function

    ''' <summary>
    ''' Throws rather than returning a flag, so the caller stops before writing the billing file
    ''' when no path is set.
    ''' </summary>
    Public Sub VerifierCheminExport()
        If _ConfigCharlemagne_ExportFichierTxt.Length = 0 Then Throw New Exception("Chemin du fichier de facturation (TXT) non renseigné.")
    End Sub

    ''' <summary>
    ''' Requires a non-empty path whose directory exists. A bare file name has an empty directory
    ''' part, which Directory.Exists reports as missing, so it also throws.
    ''' </summary>
    Public Sub VerifierCheminImport()
        If _ConfigCharlemagne_ImportFichierXml.Length = 0 Then Throw New Exception("Chemin du fichier Charlemagne (XML) non renseigné.")
        If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(_ConfigCharlemagne_ImportFichierXml)) = False Then Throw New Exception("Tout ou partie du chemin '" & _ConfigCharlemagne_ImportFichierXml & "' est non accessible.")
    End Sub

#End Region

End Class
