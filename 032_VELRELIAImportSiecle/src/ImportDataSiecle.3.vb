' Builds the pupil table of an import from several export files. ChargerListeEleves reads the
' pupil spreadsheet, skips rows with no class code and rows whose exit date has passed, and adds
' one row per pupil to the "Eleves" table of _Donnees. CompleterAvecIban and
' CompleterAvecJoursPassage then look up those rows by ID_ELEVE_ETAB_SIECLE and write bank details
' and per-day meal flags into them, so they only change pupils already added there. Each loader
' asks the user to confirm when its file is four or more days old, throws if the answer is not
' Yes, and reports progress through fMain.
Option Explicit On

Imports VELRELIA.Global.Utils
Imports VELRELIA.Global.Variables
Imports VELRELIA.Validation
Imports System.IO
Imports System.Xml

Imports VELRELIA.Conversion

Partial Public Class ImportDataSiecle

    ''' <summary>
    ''' Per-weekday flags used by AjouterPartieJours to gate every lunch and dinner flag; left unset
    ''' they keep the Boolean default False, which makes every meal flag False.
    ''' </summary>
    Private _bLundiOuvre, _
            _bMardiOuvre, _
            _bMercrediOuvre, _
            _bJeudiOuvre, _
            _bVendrediOuvre, _
            _bSamediOuvre, _
            _bDimancheOuvre As Boolean
    ''' <summary>
    ''' Source file paths; only the pupil file is mandatory, while a missing bank or days file makes
    ''' its loader return without doing anything.
    ''' </summary>
    Private _FichierEleves_XLS, _
            _FichierIBAN_XML, _
            _FichierJours_XLS As String

    ''' <summary>
    ''' Copies one spreadsheet row into a new "Eleves" row; every text value is trimmed and passed
    ''' to RetaillerLongueurChampsTexte with the destination column's length before assignment.
    ''' </summary>
    Private Sub AjouterLigneEleves(ByVal drSiecle As DataRow)

        Dim drNewRow As DataRow
        drNewRow = _Donnees.Tables("Eleves").NewRow()

        ' Kept untrimmed of length because it is the lookup key that AjouterPartieIban and
        ' AjouterPartieJours later use to find this row.
        drNewRow("ID_ELEVE_ETAB_SIECLE") = drSiecle("Num. Elève Etab").ToString().Trim
        drNewRow("Hote_Elenom") = RetaillerLongueurChampsTexte(GetNomDeFamille(drSiecle, "Nom"), 25)
        drNewRow("Hote_Elepre") = RetaillerLongueurChampsTexte(drSiecle("Prénom").ToString().Trim, 25)
        drNewRow("Hote_Naissance") = FormaterChampDate(drSiecle("Date Naissance").ToString.Trim)
        drNewRow("Hote_Elesexe") = RetaillerLongueurChampsTexte(drSiecle("Sexe").ToString.Trim, 1)
        drNewRow("Hote_Date_Sortie") = FormaterChampDate(drSiecle("Date Sortie").ToString().Trim)
        ' Uppercased before the length argument of 11 is applied, so a lowercase identifier
        ' matches its uppercase form.
        drNewRow("HoteInfos_Ine") = RetaillerLongueurChampsTexte(drSiecle("Id National").ToString.Trim.ToUpper, 11)
        drNewRow("HoteInfos_Elenoet") = drSiecle("Elève No Etab").ToString().Trim
        ' Only an exact "O" after trimming counts as repeating; empty or any other value gives
        ' False.
        drNewRow("HoteInfos_Redoublant") = (drSiecle("Doublement").ToString().Trim = "O")
        drNewRow("HoteInfos_Mail1") = RetaillerLongueurChampsTexte(drSiecle("Email").ToString().Trim(), 50)
        drNewRow("HoteInfos_Gsm") = RetaillerLongueurChampsTexte(FormaterChampNumeroTelephone(drSiecle("Tél. Portable").ToString().Trim), 14)
        drNewRow("Division_Divcod") = RetaillerLongueurChampsTexte(drSiecle("Code Structure").ToString().Trim, 50)
        drNewRow("Regime_Lib") = RetaillerLongueurChampsTexte(drSiecle("Lib. Régime").ToString().Trim, 30)

        ' Noms des représentants légaux
        drNewRow("HoteInfos_Erenom") = RetaillerLongueurChampsTexte(GetNomDeFamilleReprLeg(drSiecle, "Nom Resp. Lég.", False), 30)
        ' The same source columns feed two guardians: the last argument is False for the plain
        ' columns and True for the matching _Bis columns below.
        drNewRow("HoteInfos_Erepre") = RetaillerLongueurChampsTexte(GetReprLeg(drSiecle, "Prénom Resp. Lég.", False), 30)
        drNewRow("HoteInfos_Ereadr1") = RetaillerLongueurChampsTexte(GetReprLeg(drSiecle, "Ligne Adresse 1 Resp. Lég.", False), 30)
        drNewRow("HoteInfos_Ereadr2") = RetaillerLongueurChampsTexte(GetReprLeg(drSiecle, "Ligne Adresse 2 Resp. Lég.", False), 30)
        drNewRow("HoteInfos_Erecld") = RetaillerLongueurChampsTexte(GetReprLeg(drSiecle, "Code Postal Resp. Lég.", False), 6)
        drNewRow("HoteInfos_Erelcom") = RetaillerLongueurChampsTexte(GetReprLeg(drSiecle, "Lib. Postal Resp. Lég.", False), 30)
        drNewRow("HoteInfos_Tel_Dom") = RetaillerLongueurChampsTexte(FormaterChampNumeroTelephone(GetReprLeg(drSiecle, "Tél. Personnel Resp. Lég.", False)), 20)
        drNewRow("HoteInfos_Tel_Bur") = RetaillerLongueurChampsTexte(FormaterChampNumeroTelephone(GetReprLeg(drSiecle, "Tél. Professionnel Resp. Lég.", False)), 20)
        drNewRow("HoteInfos_Gsm_Tuteur") = RetaillerLongueurChampsTexte(FormaterChampNumeroTelephone(GetReprLeg(drSiecle, "Tél. Portable Resp. Lég.", False)), 15)
        drNewRow("HoteInfos_Mail2") = RetaillerLongueurChampsTexte(GetReprLeg(drSiecle, "Email Resp. Lég.", False), 50)

        ' Noms des représentants légaux
        drNewRow("HoteInfos_Erenom_Bis") = RetaillerLongueurChampsTexte(GetNomDeFamilleReprLeg(drSiecle, "Nom Resp. Lég.", True), 30)
        drNewRow("HoteInfos_Erepre_Bis") = RetaillerLongueurChampsTexte(GetReprLeg(drSiecle, "Prénom Resp. Lég.", True), 30)
        drNewRow("HoteInfos_Ereadr1_Bis") = RetaillerLongueurChampsTexte(GetReprLeg(drSiecle, "Ligne Adresse 1 Resp. Lég.", True), 30)
        drNewRow("HoteInfos_Ereadr2_Bis") = RetaillerLongueurChampsTexte(GetReprLeg(drSiecle, "Ligne Adresse 2 Resp. Lég.", True), 30)
        drNewRow("HoteInfos_Erecld_Bis") = RetaillerLongueurChampsTexte(GetReprLeg(drSiecle, "Code Postal Resp. Lég.", True), 6)
        drNewRow("HoteInfos_Erelcom_Bis") = RetaillerLongueurChampsTexte(GetReprLeg(drSiecle, "Lib. Postal Resp. Lég.", True), 30)
        drNewRow("HoteInfos_Tel_Dom_Bis") = RetaillerLongueurChampsTexte(FormaterChampNumeroTelephone(GetReprLeg(drSiecle, "Tél. Personnel Resp. Lég.", True)), 20)
        drNewRow("HoteInfos_Tel_Bur_Bis") = RetaillerLongueurChampsTexte(FormaterChampNumeroTelephone(GetReprLeg(drSiecle, "Tél. Professionnel Resp. Lég.", True)), 20)
        drNewRow("HoteInfos_Gsm_Tuteur_Bis") = RetaillerLongueurChampsTexte(FormaterChampNumeroTelephone(GetReprLeg(drSiecle, "Tél. Portable Resp. Lég.", True)), 15)
        drNewRow("HoteInfos_Mail2_Bis") = RetaillerLongueurChampsTexte(GetReprLeg(drSiecle, "Email Resp. Lég.", True), 50)

        ' The row is added only after every column is filled, so a failing field leaves the table
        ' unchanged for this pupil.
        _Donnees.Tables("Eleves").Rows.Add(drNewRow)

    End Sub

    ''' <summary>
    ''' Fills bank columns of the pupil matched to one financial-responsible row; nothing happens
    ''' unless the XML pupil lookup returned exactly one row and that pupil appears exactly once in
    ''' "Eleves".
    ''' </summary>
    Private Sub AjouterPartieIban(ByVal drSiecle As DataRow, ByVal rowsSiecleEleve As DataRow())

        If rowsSiecleEleve.Length = 1 Then

            Dim rowsResultat() As DataRow = Nothing

            Try
                ' The key is concatenated unquoted, which works for numeric identifiers; an
                ' alphanumeric key makes the filter expression fail and the catch retries with a
                ' plain string comparison.
                rowsResultat = _Donnees.Tables("Eleves").Select("ID_ELEVE_ETAB_SIECLE = " & rowsSiecleEleve(0)("ID_ELEVE_ETAB"))
            Catch ex As Exception
                ' Si la cle est alphanumerique
                rowsResultat = SelectRowsFromDatatable(_Donnees.Tables("Eleves"), "ID_ELEVE_ETAB_SIECLE", CStr(rowsSiecleEleve(0)("ID_ELEVE_ETAB")))
            End Try

            If rowsResultat.Length = 1 Then
                rowsResultat(0)("HoteRib_Rib") = RetaillerLongueurChampsTexte(drSiecle("RIB").ToString.Trim, 35)
                ' The IBAN column is the country-and-key prefix followed by the RIB, e.g. prefix P
                ' and RIB R stored as P followed by R, then limited to 35 characters.
                rowsResultat(0)("HoteRib_Iban") = RetaillerLongueurChampsTexte(drSiecle("IBAN_CODE_PAYS_CLE").ToString.Trim & drSiecle("RIB").ToString.Trim, 35)
                rowsResultat(0)("HoteRib_Bic") = RetaillerLongueurChampsTexte(drSiecle("BIC").ToString.Trim, 15)
                If drSiecle.Table.Columns.Contains("LL_COMPTE") Then
                    rowsResultat(0)("HoteRib_Titulaire") = RetaillerLongueurChampsTexte(drSiecle("LL_COMPTE").ToString.Trim, 30)
                Else
                    ' Without an account-holder column the holder is "NOM PRENOM"; the outer Trim
                    ' removes the space when one part is empty, so NOM "" and PRENOM "Anne" give
                    ' "Anne".
                    rowsResultat(0)("HoteRib_Titulaire") = RetaillerLongueurChampsTexte((drSiecle("NOM").ToString.Trim & " " & drSiecle("PRENOM").ToString.Trim).Trim, 30)
                End If
                If drSiecle.Table.Columns.Contains("LL_BANQUE") Then
                    rowsResultat(0)("EtabPayeur_Lib") = RetaillerLongueurChampsTexte(drSiecle("LL_BANQUE").ToString.Trim, 30)
                Else
                    rowsResultat(0)("EtabPayeur_Lib") = ""
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Sets the 14 meal flags of the pupil identified by "Id Eleve Etab"; a flag is True only when
    ''' its weekday is open and the cell is exactly "O".
    ''' </summary>
    Private Sub AjouterPartieJours(ByVal drSiecle As DataRow)

        Dim rowsResultat() As DataRow = Nothing

        Try
            ' Same numeric-then-string lookup as in AjouterPartieIban; zero or several matches
            ' leave every pupil unchanged.
            rowsResultat = _Donnees.Tables("Eleves").Select("ID_ELEVE_ETAB_SIECLE = " & drSiecle("Id Eleve Etab"))
        Catch ex As Exception
            ' Si la cle est alphanumerique
            rowsResultat = SelectRowsFromDatatable(_Donnees.Tables("Eleves"), "ID_ELEVE_ETAB_SIECLE", CStr(drSiecle("Id Eleve Etab")))
        End Try

        If rowsResultat.Length = 1 Then
            rowsResultat(0)("Lundi_Dejeuner") = _bLundiOuvre AndAlso drSiecle("Dejeuner Lundi").ToString.Trim = "O"
            rowsResultat(0)("Mardi_Dejeuner") = _bMardiOuvre AndAlso drSiecle("Dejeuner Mardi").ToString.Trim = "O"
            rowsResultat(0)("Mercredi_Dejeuner") = _bMercrediOuvre AndAlso drSiecle("Dejeuner Mercredi").ToString.Trim = "O"
            rowsResultat(0)("Jeudi_Dejeuner") = _bJeudiOuvre AndAlso drSiecle("Dejeuner Jeudi").ToString.Trim = "O"
            rowsResultat(0)("Vendredi_Dejeuner") = _bVendrediOuvre AndAlso drSiecle("Dejeuner Vendredi").ToString.Trim = "O"
            rowsResultat(0)("Samedi_Dejeuner") = _bSamediOuvre AndAlso drSiecle("Dejeuner Samedi").ToString.Trim = "O"
            rowsResultat(0)("Dimanche_Dejeuner") = _bDimancheOuvre AndAlso drSiecle("Dejeuner Dimanche").ToString.Trim = "O"

            If modMain.DinerActive Then
                rowsResultat(0)("Lundi_Diner") = _bLundiOuvre AndAlso drSiecle("Diner Lundi").ToString.Trim = "O"
                ' Tuesday dinner may come under three column names; they are tried in this order,
                ' and the last one is read without an existence check.
                If drSiecle.Table.Columns.Contains("Dejeuner Mardi1") Then
                    rowsResultat(0)("Mardi_Diner") = _bMardiOuvre AndAlso drSiecle("Dejeuner Mardi1").ToString.Trim = "O"
                ElseIf drSiecle.Table.Columns.Contains("Dejeuner Mardi_1") Then
                    rowsResultat(0)("Mardi_Diner") = _bMardiOuvre AndAlso drSiecle("Dejeuner Mardi_1").ToString.Trim = "O"
                Else
                    rowsResultat(0)("Mardi_Diner") = _bMardiOuvre AndAlso drSiecle("Diner Mardi").ToString.Trim = "O"
                End If
                rowsResultat(0)("Mercredi_Diner") = _bMercrediOuvre AndAlso drSiecle("Diner Mercredi").ToString.Trim = "O"
                rowsResultat(0)("Jeudi_Diner") = _bJeudiOuvre AndAlso drSiecle("Diner Jeudi").ToString.Trim = "O"
                rowsResultat(0)("Vendredi_Diner") = _bVendrediOuvre AndAlso drSiecle("Diner Vendredi").ToString.Trim = "O"
                rowsResultat(0)("Samedi_Diner") = _bSamediOuvre AndAlso drSiecle("Diner Samedi").ToString.Trim = "O"
                ' Sunday dinner is the only column tested for existence first, so a file without
                ' it yields False instead of an error.
                rowsResultat(0)("Dimanche_Diner") = _bDimancheOuvre AndAlso drSiecle.Table.Columns.Contains("Diner Dimanche") AndAlso drSiecle("Diner Dimanche").ToString.Trim = "O"
            Else
                ' With dinners disabled all dinner flags are forced to False, overwriting any
                ' earlier value.
                rowsResultat(0)("Lundi_Diner") = False
                rowsResultat(0)("Mardi_Diner") = False
                rowsResultat(0)("Mercredi_Diner") = False
                rowsResultat(0)("Jeudi_Diner") = False
                rowsResultat(0)("Vendredi_Diner") = False
                rowsResultat(0)("Samedi_Diner") = False
                rowsResultat(0)("Dimanche_Diner") = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Applies the meal-days spreadsheet to the pupils already in "Eleves"; a missing file is not
    ''' an error.
    ''' </summary>
    Private Sub CompleterAvecJoursPassage()

        If File.Exists(_FichierJours_XLS) = False Then
            Exit Sub
        End If

        ' Vérification si le besoin d'avoir des fichiers générés depuis n'excède pas les 3 jours
        Dim dateCreation As Date = File.GetLastWriteTime(_FichierJours_XLS)
        ' TimeSpan.Days counts whole days, so a file 3 days 23 hours old gives 3 and passes
        ' silently, while 4 days triggers the prompt.
        If (Now - dateCreation).Days >= 4 Then
            ' No, Cancel or closing the dialog all differ from Yes and abort the import through
            ' the exception.
            If MessageBox.Show("Le fichier Siècle des jours de passage a été généré il y a déjà " & (Now - dateCreation).Days & " jours." & vbNewLine & vbNewLine & _
                               "Etes-vous sûr de vouloir continuer cet import avec ce fichier ?", Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning) <> Windows.Forms.DialogResult.Yes Then
                Throw New Exception("Import annulé pour cause de fichier Siècle trop vieux.")
            End If
        End If

        ' The dataset is loaded only once; a later call reuses the cached _dsJours.
        If _dsJours Is Nothing Then
            _dsJours = Convert.FromXlsToDataset(_FichierJours_XLS)
        End If

        If _dsJours Is Nothing Then
            Exit Sub
        End If

        InitialiserDonneesJours()

        Dim pctAvancement As Decimal = 0
        fMain.AfficherProgressBar("Lecture du fichier des jours de passage")

        For Each drSiecle As DataRow In _dsJours.Tables(0).Rows

            AjouterPartieJours(drSiecle)

            ' Each row adds 100 divided by the row count, e.g. 400 rows advance the bar by 0.25
            ' each.
            pctAvancement += 100 / _dsJours.Tables(0).Rows.Count
            fMain.IncrementerProgressBar(pctAvancement)

        Next

        fMain.MasquerProgressBar()

    End Sub

    ''' <summary>
    ''' Applies the bank XML to the pupils; rows go through two passes over RESP_FINANCIER, each
    ''' covering half of the progress bar.
    ''' </summary>
    Private Sub CompleterAvecIban()

        If File.Exists(_FichierIBAN_XML) = False Then
            Exit Sub
        End If

        ' Vérification si le besoin d'avoir des fichiers générés depuis n'excède pas les 3 jours

        Dim dateCreation As Date = File.GetLastWriteTime(_FichierIBAN_XML)
        If (Now - dateCreation).Days >= 4 Then
            If MessageBox.Show("Le fichier Siècle des informations bancaires a été généré il y a déjà " & (Now - dateCreation).Days & " jours." & vbNewLine & vbNewLine & _
                               "Etes-vous sûr de vouloir continuer cet import avec ce fichier ?", Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning) <> Windows.Forms.DialogResult.Yes Then
                Throw New Exception("Import annulé pour cause de fichier Siècle trop vieux.")
            End If
        End If

        Dim dsSiecle As New DataSet
        Dim parametresXml As New XmlReaderSettings()
        ' The DTD is ignored and no resolver is set, so the reader does not fetch external
        ' resources referenced by the file.
        parametresXml.DtdProcessing = DtdProcessing.Ignore
        parametresXml.XmlResolver = Nothing
        Using lecteurXml As XmlReader = XmlReader.Create(_FichierIBAN_XML, parametresXml)
            dsSiecle.ReadXml(lecteurXml)
        End Using

        If dsSiecle Is Nothing Then
            Exit Sub
        End If

        InitialiserDonneesIban()

        Dim pctAvancement As Decimal = 0
        fMain.AfficherProgressBar("Lecture du fichier des informations bancaires")

        ' Without a RESP_FINANCIER table there is nothing to apply; the bar is hidden before
        ' leaving because it was just shown.
        If dsSiecle.Tables.Contains("RESP_FINANCIER") = False Then
            fMain.MasquerProgressBar()
            Exit Sub
        End If

        ' First pass: each row with both a non-empty NOM and PRENOM goes to
        ' DefinirResponsableFinancierEnResponsable1 together with the matching ELEVE rows.
        If dsSiecle.Tables("RESP_FINANCIER").Columns.Contains("NOM") AndAlso dsSiecle.Tables("RESP_FINANCIER").Columns.Contains("PRENOM") Then
            For Each drSiecle As DataRow In dsSiecle.Tables("RESP_FINANCIER").Rows
                If drSiecle("NOM").ToString.Trim.Length > 0 AndAlso drSiecle("PRENOM").ToString.Trim.Length > 0 Then
                    DefinirResponsableFinancierEnResponsable1(drSiecle, dsSiecle.Tables("ELEVE").Select("ELEVE_Id_0 = " & drSiecle("ELEVE_Id_0")))
                End If
                pctAvancement += 50 / dsSiecle.Tables("RESP_FINANCIER").Rows.Count
                ' The bar is moved only when the value exceeds its position by more than 1,
                ' limiting redraws; with 200 rows each adds 0.25, so it moves about every fifth
                ' row.
                If pctAvancement > fMain.ProgressBar.Position + 1 Then
                    fMain.ProgressBar.Position = pctAvancement
                End If
            Next
        End If

        ' Second pass starts at the halfway mark whatever the first pass reached, including when
        ' the name columns were absent.
        pctAvancement = 50
        If dsSiecle.Tables("RESP_FINANCIER").Columns.Contains("IBAN_CODE_PAYS_CLE") AndAlso _
            dsSiecle.Tables("RESP_FINANCIER").Columns.Contains("RIB") AndAlso _
            dsSiecle.Tables("RESP_FINANCIER").Columns.Contains("BIC") Then
            For Each drSiecle As DataRow In dsSiecle.Tables("RESP_FINANCIER").Rows
                ' Nouvelle verif bidon avant chaque modif, parce que certains donnent un compte à zéro chiffres !!
                If drSiecle("IBAN_CODE_PAYS_CLE").ToString.Trim.Length > 0 AndAlso _
                   drSiecle("RIB").ToString.Trim.Length > 0 AndAlso _
                   drSiecle("BIC").ToString.Trim.Length > 0 AndAlso _
                   VELRELIA.Global.Iban.VerifierIBAN(drSiecle("IBAN_CODE_PAYS_CLE").ToString.Trim & drSiecle("RIB").ToString.Trim) AndAlso _
                   Validate.IsValidRIB(drSiecle("RIB").ToString.Trim) Then

                    AjouterPartieIban(drSiecle, dsSiecle.Tables("ELEVE").Select("ELEVE_Id_0 = " & drSiecle("ELEVE_Id_0")))
                End If
                pctAvancement += 50 / dsSiecle.Tables("RESP_FINANCIER").Rows.Count
                If pctAvancement > fMain.ProgressBar.Position + 1 Then
                    fMain.ProgressBar.Position = pctAvancement
                End If
            Next
        End If

        fMain.MasquerProgressBar()

    End Sub

    ''' <summary>
    ''' Loads the mandatory pupil spreadsheet and fills "Eleves"; unlike the other loaders, a
    ''' missing file throws.
    ''' </summary>
    Private Sub ChargerListeEleves()

        If File.Exists(_FichierEleves_XLS) = False Then
            Throw New Exception("Le fichier '" & _FichierEleves_XLS & "' n'existe pas.")
        End If

        ' Vérification si le besoin d'avoir des fichiers générés depuis n'excède pas les 3 jours
        Dim dateCreation As Date = File.GetLastWriteTime(_FichierEleves_XLS)
        If (Now - dateCreation).Days >= 4 Then
            If MessageBox.Show("Le fichier Siècle des fiches élèves a été généré il y a déjà " & (Now - dateCreation).Days & " jours." & vbNewLine & vbNewLine & _
                               "Etes-vous sûr de vouloir continuer cet import avec ce fichier ?", Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning) <> Windows.Forms.DialogResult.Yes Then
                Throw New Exception("Import annulé pour cause de fichier Siècle trop vieux.")
            End If
        End If


        ' Cached like _dsJours: the file is converted only on the first call.
        If _dsEleves Is Nothing Then
            _dsEleves = Convert.FromXlsToDataset(_FichierEleves_XLS)
        End If

        If _dsEleves Is Nothing Then
            Exit Sub
        End If

        ' Initialisation happens before cleaning and before any row is added, so the table is
        ' prepared before AjouterLigneEleves writes into it.
        InitialiserDonneesEleves()
        NettoyerTableEleves(_dsEleves)

        Dim pctAvancement As Decimal = 0
        fMain.AfficherProgressBar("Lecture du fichier des fiches élèves")

        Dim drSiecle As DataRow
        Dim dtmDateSortie As Date

        For Each drSiecle In _dsEleves.Tables(0).Rows

            ' Rows with an empty "Code Structure" are skipped but still count toward progress.
            If drSiecle("Code Structure").ToString.Trim.Length > 0 Then
                dtmDateSortie = FormaterChampDate(drSiecle("Date Sortie").ToString().Trim)

                ' Importer uniquement les élèves sans date de sortie, ou dont la sortie est postérieure à aujourd'hui
                If dtmDateSortie = Nothing OrElse dtmDateSortie > Date.Now.Date Then
                    AjouterLigneEleves(drSiecle)
                End If
            End If

            ' Progress per row is 100 divided by the row count, e.g. 300 rows give about 0.333
            ' each.
            pctAvancement += 100 / CInt(_dsEleves.Tables(0).Rows.Count)
            If pctAvancement > fMain.ProgressBar.Position + 1 Then
                fMain.ProgressBar.Position = pctAvancement
            End If

        Next

        fMain.MasquerProgressBar()

    End Sub

End Class
