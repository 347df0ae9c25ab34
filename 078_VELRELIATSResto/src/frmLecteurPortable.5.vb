Partial Public Class frmLecteurPortable

#Region " INITIALISATION "

    ''' <summary>
    ''' Remplit les listes (lecteur, application, repas, lecteurs d'accès) et reprend les réglages
    ''' que FormClosed a gardés dans TS.CFG.
    ''' </summary>
    Private Sub InitForm(ByVal FileName As String)
        Dim vlLecteur As New Infragistics.Win.ValueList
        Dim vlAppli As New Infragistics.Win.ValueList

        ' La grille des bornes : une ligne, celle du self (sa colonne liée, cachée), puis une colonne
        ' "BornesN" par borne du self, que AfficheBornes et GetBornes lisent après les colonnes liées.
        Dim dtBornes As New DataTable
        dtBornes.Columns.Add("Appli_Id", GetType(Integer))
        dtBornes.Rows.Add(CInt(VELRELIA.Global.Appli.Self))
        grdBornes.DataSource = dtBornes
        grdBornes.Bands(0).Columns("Appli_Id").Hidden = True
        For i As Integer = 1 To VELRELIA.Global.Variables.ListAppli(VELRELIA.Global.Appli.Self).Appli_Nb_Bornes_Used
            grdBornes.Bands(0).Columns.Add("Bornes" & i, "B" & i)
        Next

        vlLecteur.ValueListItems.Add(CInt(LecteurPortable.ePortable.tpsZebex), "Zebex")
        If VELRELIA.Global.Variables.ListAppli(VELRELIA.Global.Appli.PDA).IsActivate Then vlLecteur.ValueListItems.Add(CInt(LecteurPortable.ePortable.tpsPDA), "PDA")
        RempliCombo(vlLecteur, cboLecteur)

        vlAppli.ValueListItems.Add(CInt(VELRELIA.Global.Appli.Self), "Self")
        vlAppli.ValueListItems.Add(CInt(VELRELIA.Global.Appli.Reserv), "Réservation")
        vlAppli.ValueListItems.Add(CInt(VELRELIA.Global.Appli.Acces), "Accès")
        RempliCombo(vlAppli, cboAppli)

        RempliCombo(ListeUsage(VELRELIA.Global.Appli.Self), cboUsage)
        RempliCombo("SELECT Lecteur_Id, Lecteur_Lib FROM ACC_Lecteur ORDER BY Lecteur_Lib", cboAccesLecteur, "Lecteur_Id", "Lecteur_Lib")

        spnCom.Value = ConfigTS.Value("iSecoursCOM", 1)
        cboLecteur.Value = CInt(ConfigTS.Value("sNomLecteur", CInt(LecteurPortable.ePortable.tpsZebex)))
        optImportData.Value = ConfigTS.Value("optImportData", "fichier")
        optInfoImport.Value = "Brut"
        optPDA.Value = "pointage"
        txtFichier.Text = IIf(FileName <> "", FileName, ConfigTS.Value("sSecoursFileName", ""))
        cboAppli.Value = CInt(ConfigTS.Value("iSecoursAppli", CInt(VELRELIA.Global.Appli.Self)))
        cboBorne.Value = CInt(ConfigTS.Value("iSecoursBorne", 1))
        dtDateAction.Value = Date.Today

        AddHandler optImportData.ValueChanged, AddressOf optImportData_ValueChanged
        AddHandler optInfoImport.ValueChanged, AddressOf optInfoImport_ValueChanged
        AddHandler optPDA.ValueChanged, AddressOf optPDA_ValueChanged

        ModeLecteurPortable(True)
    End Sub

    ''' <summary>Bornes de l'application choisie (TSF_Borne).</summary>
    Private Sub SelectBorne()
        RempliCombo("SELECT Borne_Num, Borne_Lib FROM TSF_Borne WHERE Appli_Id = " & CInt(cboAppli.Value) & " ORDER BY Borne_Num", cboBorne, "Borne_Num", "Borne_Lib")
        AfficheBornes(VELRELIA.Global.Appli.Self)
    End Sub

    ''' <summary>Active les contrôles selon la source (lecteur ou fichier), le lecteur et la date forcée.</summary>
    Private Sub ModeLecteurPortable(ByVal Saisie As Boolean)
        Dim bZebex As Boolean = (CInt(Val(cboLecteur.Value & "")) = LecteurPortable.ePortable.tpsZebex)

        cboLecteur.Enabled = Saisie
        cboAppli.Enabled = Saisie
        spnCom.Enabled = Saisie AndAlso bZebex
        optPDA.Visible = Not bZebex
        cmdTelecharger.Enabled = Saisie AndAlso optImportData.Value = "lecteur"
        txtFichier.Enabled = Saisie AndAlso optImportData.Value = "fichier"
        pnlDateUsage.Enabled = Saisie AndAlso optInfoImport.Value = "DateUsage"
        cmdAjouter.Enabled = Saisie AndAlso grdHote.NbSelect > 0 AndAlso IsAutoriseAjout()
    End Sub

    ''' <summary>L'ajout des passages lus demande le droit de modification sur le lecteur portable.</summary>
    Private Function IsAutoriseAjout() As Boolean
        Return VELRELIA.Global.Autorisation.TypeAcces(VELRELIA.Global.Droit.TS_Resto_LecteurPortable, False) = VELRELIA.Global.TypeAcces.Modif
    End Function

    ''' <summary>
    ''' Date et repas forcés (option "DateUsage") : la date choisie, à l'heure saisie pour les accès,
    ''' et le repas choisi. Sans l'option, la date et le repas lus restent.
    ''' </summary>
    Private Sub GetDateUsage(ByRef DateAction As Date, ByRef UsageAction As VELRELIA.Global.Usage)
        Dim heure As TimeSpan

        If optInfoImport.Value <> "DateUsage" Then Exit Sub
        DateAction = CDate(dtDateAction.Value).Date
        If CType(cboAppli.Value, VELRELIA.Global.Appli) = VELRELIA.Global.Appli.Acces Then
            If TimeSpan.TryParse(dtHeure.Text, heure) Then DateAction = DateAction.Add(heure)
        Else
            UsageAction = CType(cboUsage.Value, VELRELIA.Global.Usage)
        End If
    End Sub

#End Region

#Region " LECTURE "

    ''' <summary>Lecture des passages du lecteur Zebex vers un fichier ; EndDownload charge ce fichier.</summary>
    Private Sub TelechargerZebex()
        Try
            confLecteur.NumCom = spnCom.Value
            confLecteur.FileName = System.IO.Path.Combine(System.IO.Path.GetTempPath, "zebex.xml")
            zebex = New LecteurPortable.Zebex(confLecteur)
            ModeLecteurPortable(False)
            zebex.Download()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ModeLecteurPortable(True)
        End Try
    End Sub

    ''' <summary>Le PDA connecté : son fichier de pointage (*.pda) est choisi puis chargé.</summary>
    Private Sub TelechargerPDA()
        Dim dev As New VELRELIA.PDA.CEDevice
        Dim dlg As New OpenFileDialog

        dev.Connecter()
        If Not dev.IsConnecte Then
            MessageBox.Show("Aucun PDA n'est connecté.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        dlg.Filter = "Fichiers LorbeVo version PDA (*.pda)|*.pda"
        If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then LoadFile(dlg.FileName)
        dev.Deconnecter()
    End Sub

    ''' <summary>Charge un fichier de passages : pointage PDA (*.pda) ou cartes lues (xml, csv, txt, uld).</summary>
    Private Sub LoadFile(ByVal FileName As String)
        Dim dsSource As New DataSet
        Dim dsHote As DataSet

        txtFichier.Text = FileName
        If FileName = "" OrElse Not System.IO.File.Exists(FileName) Then Exit Sub
        If System.IO.Path.GetExtension(FileName).ToLower = ".pda" Then
            dsSource.ReadXml(FileName)
            dsHote = PrepaRecepRepas.GetListeCjHotes()
            grdHote.Tag = dsHote
            grdHote.DataSource = GetTableHote()
            TraitementPDA(dsSource, dsHote)
            ModeLecteurPortable(True)
        Else
            SelectListeHote(FileName)
        End If
    End Sub

    ''' <summary>
    ''' Les cartes lues (colonne Carte ou CarteBrute, DateHeure, NumSerie, Usage s'il y en a) sont
    ''' retrouvées parmi les convives et les cartes jetables ; une carte inconnue reste en rouge.
    ''' </summary>
    Private Sub SelectListeHote(ByVal FileName As String)
        Dim dtSource As DataTable = LireFichier(FileName)
        Dim dsHote As DataSet = PrepaRecepRepas.GetListeCjHotes()
        Dim dt As DataTable = GetTableHote()
        Dim dtRecap As DataTable = GetTableRecap()
        Dim row As DataRow
        Dim drs() As DataRow
        Dim carte As String
        Dim dateHeure As Date

        For Each src As DataRow In dtSource.Rows
            carte = PrepaRecepRepas.GetNumCarteDecodee(src)
            dateHeure = IIf(dtSource.Columns.Contains("DateHeure") AndAlso Not IsDBNull(src("DateHeure")), src("DateHeure"), Date.Now)
            drs = New DataRow() {}
            If IsNumeric(carte) Then
                If CLng(carte) < 65525 Then
                    drs = dsHote.Tables(0).Select("Hote_Id <> -1 AND Hote_Carte = " & CLng(carte))
                Else
                    drs = dsHote.Tables(0).Select("Jet_Id <> -1 AND Hote_Carte = " & CLng(carte) - 65525)
                End If
            End If
            row = dt.NewRow
            row("DateHeure") = dateHeure
            row("NumSerie") = IIf(dtSource.Columns.Contains("NumSerie"), src("NumSerie").ToString, "")
            If dtSource.Columns.Contains("Usage") AndAlso IsNumeric(src("Usage")) Then
                row("Usage") = CInt(src("Usage"))
            Else
                row("Usage") = VELRELIA.Global.Resto.GetRepas(VELRELIA.Global.Appli.Pc, dateHeure)
            End If
            If drs.Length = 1 Then
                row("Hote_Id") = drs(0)("Hote_Id")
                row("Jet_Id") = drs(0)("Jet_Id")
                row("Hote_Elenom") = drs(0)("Hote_Elenom")
                row("Hote_Elepre") = drs(0)("Hote_Elepre")
                row("Hote_Carte") = drs(0)("Hote_Carte")
                row("Etab_Nom") = drs(0)("Etab_Nom")
                row("Etab_Id") = drs(0)("Etab_Id")
                row("B_Select") = True
            Else
                row("Hote_Id") = -1
                row("Jet_Id") = -1
                row("Hote_Elenom") = "Carte inconnue"
                row("Hote_Elepre") = ""
                row("Hote_Carte") = carte
                row("Etab_Nom") = ""
                row("Etab_Id") = -1
                row("B_Select") = False
            End If
            dt.Rows.Add(row)
            If row("B_Select") Then SelectRecap(row, dtRecap, 1)
        Next
        grdHote.Tag = dsHote
        grdHote.DataSource = dt
        grdRecap.DataSource = dtRecap
        ModifGridRecap()
        ModeLecteurPortable(True)
    End Sub

    ''' <summary>Les lignes du fichier : table XML, ou une carte par ligne (carte;date heure;numéro de série).</summary>
    Private Function LireFichier(ByVal FileName As String) As DataTable
        Dim ds As New DataSet
        Dim dt As New DataTable
        Dim champs() As String

        Select Case System.IO.Path.GetExtension(FileName).ToLower
            Case ".xml"
                ds.ReadXml(FileName)
                If ds.Tables.Count > 0 Then Return ds.Tables(0)
            Case Else
                dt.Columns.Add("Carte", GetType(String))
                dt.Columns.Add("DateHeure", GetType(Date))
                dt.Columns.Add("NumSerie", GetType(String))
                For Each ligne As String In System.IO.File.ReadAllLines(FileName)
                    champs = ligne.Split(New Char() {";"c, ","c, ControlChars.Tab})
                    If champs(0).Trim = "" Then Continue For
                    dt.Rows.Add(champs(0).Trim, IIf(champs.Length > 1 AndAlso IsDate(champs(1)), CDate(champs(1)), Date.Now), IIf(champs.Length > 2, champs(2).Trim, ""))
                Next
        End Select
        Return dt
    End Function

    ''' <summary>Les lignes de la grille des convives lus.</summary>
    Private Function GetTableHote() As DataTable
        Dim table As New DataTable
        table.Columns.Add("B_Select", GetType(Boolean))
        table.Columns.Add("Hote_Id", GetType(Integer))
        table.Columns.Add("Jet_Id", GetType(Integer))
        table.Columns.Add("Hote_Elenom", GetType(String))
        table.Columns.Add("Hote_Elepre", GetType(String))
        table.Columns.Add("Hote_Carte", GetType(String))
        table.Columns.Add("Etab_Nom", GetType(String))
        table.Columns.Add("DateHeure", GetType(Date))
        table.Columns.Add("Usage", GetType(Integer))
        table.Columns.Add("NumSerie", GetType(String))
        table.Columns.Add("Etab_Id", GetType(Integer))
        Return table
    End Function

    ''' <summary>Ajoute Nombre passages au total du jour de la ligne.</summary>
    Private Sub SelectRecap(ByVal row As DataRow, ByVal dtRecap As DataTable, ByVal Nombre As Integer)
        Dim jour As Date = CDate(row("DateHeure")).Date
        Dim recap As DataRow = dtRecap.Rows.Find(jour)

        If recap Is Nothing Then
            dtRecap.Rows.Add(jour, Nombre)
        Else
            recap("Total") = CInt(recap("Total")) + Nombre
        End If
    End Sub

    Private Sub ModifGridRecap()
        If grdRecap.Bands.Count = 0 Then Exit Sub
        grdRecap.Bands(0).Columns("Total").Header.Caption = "Passages"
    End Sub

#End Region

End Class
